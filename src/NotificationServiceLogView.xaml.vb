' Keeps a text log of notifications for the client described by ClientInformation, which is set
' directly or by wiring SetClientInformation to an event. The register button creates a
' NotificationClient and hooks its NotificationReceived event. Each notification is formatted and
' queued on the Dispatcher. Every line goes through AppendToLog into one StringBuilder, which the
' copy button puts on the clipboard.
Imports BrateNoNotificationModule
Imports System.Windows.Threading
Imports BrateNoNotificationClient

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

    Public Sub SetClientInformation(ByVal sender As Object, ByVal e As ERecordingEventArgs(Of ClientInformation))
        ' Takes the value the event carries; an existing registration keeps its old server until
        ' the register button is clicked again.
        _clientInformation = e.Value
    End Sub

    Private ReadOnly _log As New System.Text.StringBuilder
    Private _notificationClient As NotificationClient

    ''' <summary>
    ''' Registers with the notification server that the held ClientInformation names, replacing an
    ''' earlier registration; a registration that fails is written to the log instead.
    ''' </summary>
    Private Sub ButtonRegisterWithServer_Click(sender As Object, e As Windows.RoutedEventArgs) Handles ButtonRegisterWithServer.Click
        If _notificationClient IsNot Nothing Then
            _notificationClient.Close()
        End If
        Try
            _notificationClient = New NotificationClient
            AddHandler _notificationClient.NotificationReceived, AddressOf NotificationClient_NotificationReceived
            ' With no ClientInformation set this throws inside the Try, so it is logged as a
            ' failed registration.
            _notificationClient.Register(_clientInformation.BrateNoServerAddress, _clientInformation.Port, _clientInformation.Username, _clientInformation.Password)
            AppendToLog("Registered with " & _clientInformation.BrateNoServerAddress & ":" & _clientInformation.Port)
        Catch ex As Exception
            ' Cleared so the next click skips Close for a client that never registered.
            _notificationClient = Nothing
            AppendToLog("Registration failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Notifications arrive on the client's own thread, so the log is written through the view's
    ''' Dispatcher.
    ''' </summary>
    Private Sub NotificationClient_NotificationReceived(sender As Object, notification As ERecordingNotification)
        ' Ids are joined before dispatching, so ids 3 and 7 reach the log as "3, 7".
        Dim userIds As String = String.Join(", ", CType(notification.Data, ERecordNotificationPackage).RelatedUserIds)
        Dispatcher.BeginInvoke(DispatcherPriority.Normal, New Action(Sub() AppendToLog(notification.Message & " (related user ids: " & userIds & ")")))
    End Sub

    Private Sub AppendToLog(line As String)
        _log.AppendLine(line)
        ' The whole log is reassigned each time, so the shown text always matches what the copy
        ' button takes.
        _scrollViewer.Content = _log.ToString()
        _scrollViewer.ScrollToEnd()
    End Sub

    Private Sub btnCopyToClipboard_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnCopyToClipboard.Click
        Windows.Clipboard.SetText(_log.ToString())
    End Sub
End Class
