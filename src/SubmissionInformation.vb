''' <summary>
''' The submission settings: the server address and port of Settings.DocumentPluginSubmissionInfo,
''' with the credentials and vendor code used there.
''' </summary>
Public Class SubmissionInformation
    Inherits Settings.DocumentPluginSubmissionInfo

    Public Property Username As String

    Public Property Password As String

    Public Property VendorCode As String

    ''' <summary>
    ''' True once SetToDirty has been called; read-only, so it is not saved with the settings.
    ''' </summary>
    Public ReadOnly Property IsDirty As Boolean

    Public Sub SetToDirty()
        _IsDirty = True
    End Sub

End Class
