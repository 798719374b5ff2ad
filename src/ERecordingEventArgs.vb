''' <summary>
''' The settings dialogs' event arguments: DocumentAPI.DocumentAPIEventArgs under the name the
''' screens use.
''' </summary>
Public Class ERecordingEventArgs(Of T)
    Inherits DocumentAPI.DocumentAPIEventArgs(Of T)

    Public Sub New(value As T)
        MyBase.New(value)
    End Sub
End Class
