' Holds a server address and port, both kept as plain strings.
Imports System.Xml.Serialization

Namespace Settings
Public Class DocumentPluginSubmissionInfo

    Public Property BrateNoServerAddress As String

    Public Property BrateNoServerPort As String

End Class

End Namespace
