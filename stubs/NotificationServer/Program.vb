' Stand-in for the maker's notification server, which cannot be had here. Started as
'   mono NotificationServer.exe <port> <username> <password>
' it listens on loopback, accepts registrations with that username and password (refusing others),
' and passes every notification that NotificationConnector.Notify sends on to each registered client.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Private _username As String
    Private _password As String
    Private ReadOnly _clients As New List(Of BinaryWriter)

    Sub Main(args As String())
        _username = args(1)
        _password = args(2)
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("Notification server stand-in listening on localhost:" & args(0))
        Do
            Dim connection As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(connection)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' A registration keeps its connection open to receive notifications; a notification is
    ''' answered once it has been passed on, and its connection closed.
    ''' </summary>
    Private Sub Serve(connection As TcpClient)
        Dim reader As New BinaryReader(connection.GetStream())
        Dim writer As New BinaryWriter(connection.GetStream())
        Try
            Select Case reader.ReadString()
                Case "REGISTER"
                    Dim username As String = reader.ReadString()
                    Dim password As String = reader.ReadString()
                    If username <> _username OrElse password <> _password Then
                        writer.Write("REFUSED: wrong username or password")
                        connection.Close()
                        Return
                    End If
                    SyncLock _clients
                        writer.Write("OK")
                        _clients.Add(writer)
                    End SyncLock
                    Console.WriteLine("Registered " & username)
                Case "NOTIFY"
                    Dim notification As String = reader.ReadString()
                    SyncLock _clients
                        For Each client In _clients.ToList()
                            Try
                                client.Write(notification)
                            Catch ex As IOException
                                _clients.Remove(client)
                            End Try
                        Next
                        Console.WriteLine("Passed a notification on to " & _clients.Count & " client(s)")
                    End SyncLock
                    writer.Write("OK")
                    connection.Close()
            End Select
        Catch ex As IOException
            connection.Close()
        End Try
    End Sub

End Module
