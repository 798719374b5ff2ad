' Stand-in for the maker's notification library (namespace BrateNoNotificationModule), which cannot
' be had here: only the members that CalroDor calls. Notify really sends the notification, as XML,
' over TCP to the notification server (see stubs/NotificationServer).
Imports System.IO
Imports System.Net.Sockets
Imports System.Xml.Serialization

Namespace BrateNoNotificationModule

    Public Enum NotifyType
        ERecordingNotification = 1
    End Enum

    ''' <summary>
    ''' The user ids that an eRecording notification concerns.
    ''' </summary>
    Public Class ERecordNotificationPackage
        Public Property RelatedUserIds As New List(Of Integer)
    End Class

    ''' <summary>
    ''' One notification; Data carries its package.
    ''' </summary>
    <XmlInclude(GetType(ERecordNotificationPackage))>
    Public Class ERecordingNotification
        Public Property Type As NotifyType
        Public Property Message As String
        Public Property Data As Object
    End Class

    Public Class MessageFactory
        ''' <summary>
        ''' An empty notification of the given type.
        ''' </summary>
        Public Shared Function GetContainer(type As NotifyType) As ERecordingNotification
            Return New ERecordingNotification With {.Type = type}
        End Function
    End Class

    Public Class NotificationConnector

        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(ERecordingNotification))

        ''' <summary>
        ''' Sends the notification to the notification server at serverAddress, written host:port,
        ''' and returns once the server has passed it on. A server that can't be reached, or that
        ''' does not take it, is an error.
        ''' </summary>
        Public Shared Sub Notify(notification As ERecordingNotification, serverAddress As String)
            Dim separator As Integer = serverAddress.LastIndexOf(":"c)
            Using connection As New TcpClient(serverAddress.Substring(0, separator), Integer.Parse(serverAddress.Substring(separator + 1)))
                Dim writer As New BinaryWriter(connection.GetStream())
                writer.Write("NOTIFY")
                writer.Write(ToXml(notification))
                Dim answer As String = New BinaryReader(connection.GetStream()).ReadString()
                If answer <> "OK" Then
                    Throw New IOException("The notification server did not take the notification: " & answer)
                End If
            End Using
        End Sub

        Friend Shared Function ToXml(notification As ERecordingNotification) As String
            Using text As New StringWriter()
                Serializer.Serialize(text, notification)
                Return text.ToString()
            End Using
        End Function

        Friend Shared Function FromXml(xml As String) As ERecordingNotification
            Using text As New StringReader(xml)
                Return CType(Serializer.Deserialize(text), ERecordingNotification)
            End Using
        End Function
    End Class

End Namespace
