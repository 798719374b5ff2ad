''' <summary>
''' The notification server's address and the credentials used there. Port is kept as text, like
''' the submission settings' port.
''' </summary>
Public Class ClientInformation

    Public Property BrateNoServerAddress As String

    Public Property Port As String

    Public Property Username As String

    Public Property Password As String

    ''' <summary>
    ''' True once SetToDirty has been called; read-only, so it is not saved with the settings.
    ''' </summary>
    Public ReadOnly Property IsDirty As Boolean

    Public Sub SetToDirty()
        _IsDirty = True
    End Sub

End Class
