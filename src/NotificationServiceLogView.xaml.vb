Imports BrateNoNotificationModule
Imports System.Windows.Threading
Imports BrateNoNotificationClient
Imports CalroDor.ClientInformation

Public Class NotificationServiceLogView


    Private _clientInformation As ClientInformation


    Public Property ClientInformation As ClientInformation
        Get
            Return _clientInformation
        End Get
        Set(ByVal value As ClientInformation)
            _clientInformation = value
        End Set
    End Property

    ''' <summary>
    ''' Event-handler form of the ClientInformation setter: stores e.Value as given, so a Nothing
    ''' value clears the held information.
    ''' </summary>
    Public Sub SetClientInformation(ByVal sender As Object, ByVal e As ERecordingEventArgs(Of ClientInformation))
        _clientInformation = e.Value
    End Sub
End Class
