Imports CalroDor.ViewModel

''' <summary>
''' The settings dialogs, through their view models: a dialog whose boxes were focused reports
''' its information once when it closes; one left alone reports nothing.
''' </summary>
Public Class SettingsDialogTests

    <Fact>
    Public Sub ClientDialogReportsDirtyInformationOnClosing()
        ' These values only fill the information; IsDirty alone decides whether Closing raises the
        ' event.
        Dim information As New ClientInformation With {.BrateNoServerAddress = "localhost", .Port = "9000", .Username = "clerk", .Password = "secret"}
        Dim viewModel As New ClientViewModel(information)
        Dim raised As New List(Of Tuple(Of Object, ERecordingEventArgs(Of ClientInformation)))
        AddHandler viewModel.ClientInformationChanged, Sub(sender, e) raised.Add(Tuple.Create(sender, e))

        ' Not marked dirty yet, so closing reports nothing.
        viewModel.Closing()
        Assert.Empty(raised)

        ' Once marked dirty, the next Closing raises exactly once, with the view model as sender
        ' and the same object as the value.
        viewModel.ClientInformation.SetToDirty()
        viewModel.Closing()
        Dim only = Assert.Single(raised)
        Assert.Same(viewModel, only.Item1)
        Assert.Same(information, only.Item2.Value)
    End Sub

    <Fact>
    Public Sub SubmissionDialogReportsDirtyInformationOnClosing()
        ' Server address and port come from Settings.DocumentPluginSubmissionInfo, and the port is
        ' given as text.
        Dim information As New SubmissionInformation With {.BrateNoServerAddress = "localhost", .BrateNoServerPort = "8080", .VendorCode = "V1"}
        Dim viewModel As New SubmissionViewModel(information)
        Dim raised As New List(Of Tuple(Of Object, ERecordingEventArgs(Of SubmissionInformation)))
        AddHandler viewModel.SubmissionInformationChanged, Sub(sender, e) raised.Add(Tuple.Create(sender, e))

        viewModel.Closing()
        Assert.Empty(raised)

        ' The same check as the client dialog: a single event once dirty, carrying the same
        ' instance.
        viewModel.SubmissionInformation.SetToDirty()
        viewModel.Closing()
        Dim only = Assert.Single(raised)
        Assert.Same(viewModel, only.Item1)
        Assert.Same(information, only.Item2.Value)
    End Sub

End Class
