' Stand-in for the maker's notification client (namespace BrateNoNotificationClient), which cannot
' be had here: it registers with the notification server (see stubs/NotificationServer) and raises
' NotificationReceived for each notification that the server passes on.
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports BrateNoNotificationModule

Namespace BrateNoNotificationClient

    Public Class NotificationClient

        ''' <summary>
        ''' Raised on the client's own listening thread, not the caller's.
        ''' </summary>
        Public Event NotificationReceived(sender As Object, notification As ERecordingNotification)

        Private _connection As TcpClient

        ''' <summary>
        ''' Registers with the server at serverAddress and port. A server that can't be reached, or
        ''' that refuses the username and password, is an error.
        ''' </summary>
        Public Sub Register(serverAddress As String, port As Integer, username As String, password As String)
            _connection = New TcpClient(serverAddress, port)
            Dim writer As New BinaryWriter(_connection.GetStream())
            writer.Write("REGISTER")
            writer.Write(username)
            writer.Write(password)
            Dim reader As New BinaryReader(_connection.GetStream())
            Dim answer As String = reader.ReadString()
            If answer <> "OK" Then
                _connection.Close()
                Throw New UnauthorizedAccessException("The notification server refused the registration: " & answer)
            End If
            Dim listener As New Thread(Sub() Listen(reader)) With {.IsBackground = True}
            listener.Start()
        End Sub

        Private Sub Listen(reader As BinaryReader)
            Try
                Do
                    RaiseEvent NotificationReceived(Me, NotificationConnector.FromXml(reader.ReadString()))
                Loop
            Catch ex As IOException
                ' The connection was closed, by Close or by the server.
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        ''' <summary>
        ''' Ends the registration.
        ''' </summary>
        Public Sub Close()
            _connection.Close()
        End Sub
    End Class

End Namespace
