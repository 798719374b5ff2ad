' Edits a ClientInformation record through a ClientViewModel set as the window's DataContext. The
' view model's change notifications are re-raised as this dialog's own event. Text box focus marks
' the record dirty, the Closed handler calls the view model's Closing, and Enter closes the
' window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Public Class ClientInformationDialog
    Event OnClientInformationChanged As EventHandler(Of ERecordingEventArgs(Of ClientInformation))
    Sub New(clientInformation As ClientInformation)

        ' This call is required by the designer.
        InitializeComponent()



        Dim viewModel As New ViewModel.ClientViewModel(clientInformation)
        AddHandler viewModel.ClientInformationChanged, AddressOf ClientViewModel_OnClientInformationChanged
        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = viewModel
    End Sub

    Private Sub ClientViewModel_OnClientInformationChanged(ByVal sender As Object, ByVal e As ERecordingEventArgs(Of ClientInformation))
        ' The view model stays the sender, so subscribers see it rather than this dialog.
        RaiseEvent OnClientInformationChanged(sender, e)
    End Sub

    Private Sub TextBox_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        ' CType yields Nothing when no DataContext is set, which the check covers; a DataContext
        ' of another type would throw instead.
        Dim dataContext As ViewModel.ClientViewModel = CType(Me.DataContext, ViewModel.ClientViewModel)
        If dataContext IsNot Nothing Then
            dataContext.ClientInformation.SetToDirty()
        End If
    End Sub

    Private Sub Window_Closed(sender As Object, e As EventArgs)
        Dim context = CType(Me.DataContext, ViewModel.ClientViewModel)
        If context IsNot Nothing Then
            context.Closing()
        End If
    End Sub

    Private Sub ClientInformationDialog_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only Enter is handled; other keys pass through unchanged.
        Select Case e.Key
            Case Key.Enter
                Me.Close()
        End Select
    End Sub
End Class
