' Builds and sends one test eRecording notification to the server address given to Load. Load must
' run first because it initializes the window and creates both the container and the package bound
' as DataContext. Clicking send fills the container's type, message and data, passes it to
' NotificationConnector.Notify and then closes the window.
Imports BrateNoNotificationModule

Public Class SendNotificationWindow

    Private _eRecordingNotification As ERecordingNotification
    Private _eRecordingNotificationPackage As ERecordNotificationPackage
    Private _notificationServerAddress As String

    ''' <summary>
    ''' Returns the package bound as DataContext, not the container.
    ''' </summary>
    Public ReadOnly Property ERecordingNotification As ERecordNotificationPackage
        Get
            Return _eRecordingNotificationPackage
        End Get
    End Property

    Public Sub Load(serverAddress As String)
        InitializeComponent()
        _eRecordingNotification = MessageFactory.GetContainer(NotifyType.ERecordingNotification)
        _eRecordingNotificationPackage = New ERecordNotificationPackage
        _eRecordingNotification.Data = _eRecordingNotificationPackage
        DataContext = _eRecordingNotificationPackage
        _notificationServerAddress = serverAddress
    End Sub

    Private Sub SendButton_Click(sender As Object, e As Windows.RoutedEventArgs) Handles SendButton.Click
        Send()
        ' Reached only if Send returns, so a throwing Notify leaves the window open.
        Me.Close()
    End Sub

    Protected Sub Send()
        With _eRecordingNotification
            .Type = NotifyType.ERecordingNotification
            .Message = "Test eRecord Status Change"
            .Data = convertContextToPackage()
        End With
        NotificationConnector.Notify(_eRecordingNotification, Me._notificationServerAddress)
    End Sub

    Private Function convertContextToPackage()
        Dim eRecordPackage As ERecordNotificationPackage = CType(DataContext, ERecordNotificationPackage)
        ' Parts that don't parse are skipped, so "4, x,12" gives 4 and 12, and empty text gives an
        ' empty list.
        Dim userIdStrings() As String = RelatedUserIdsTextBox.Text.Split(",")

        Dim userIds As New List(Of Integer)

        For Each useridString As String In userIdStrings
            Dim number As Integer
            If Integer.TryParse(useridString, number) Then
                userIds.Add(number)
            End If
        Next
        eRecordPackage.RelatedUserIds = userIds
        Return eRecordPackage
    End Function

End Class
