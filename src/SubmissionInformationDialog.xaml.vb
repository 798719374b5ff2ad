' Shows a SubmissionInformation through a SubmissionViewModel set as DataContext, and re-raises
' the view model's SubmissionInformationChanged as OnSubmissionInformationChanged. Focusing a text
' box marks the information dirty, closing the window calls the view model's Closing, and Enter
' closes the dialog.
Imports System.Windows

Public Class SubmissionInformationDialog

    Sub New(ByVal submissionInformation As SubmissionInformation)
        InitializeComponent()
        Dim dialogViewModel = New ViewModel.SubmissionViewModel(submissionInformation)
        ' The view model's sender and args are passed on unchanged, so subscribers see the view
        ' model as sender.
        AddHandler dialogViewModel.SubmissionInformationChanged, Sub(o, args) RaiseEvent OnSubmissionInformationChanged(o, args)
        Me.DataContext = dialogViewModel
    End Sub

    Public Event OnSubmissionInformationChanged As EventHandler(Of ERecordingEventArgs(Of SubmissionInformation))

    Private Sub TextBox_GotFocus(sender As Object, e As RoutedEventArgs)
        Dim SubmissionViewModel As ViewModel.SubmissionViewModel = DataContext

        If SubmissionViewModel IsNot Nothing Then
            ' Set on focus, so entering a box marks the information dirty even if nothing is
            ' typed.
            SubmissionViewModel.SubmissionInformation.SetToDirty()
        End If
    End Sub

    Private Sub Window_Closed(sender As Object, e As EventArgs)
        Dim SubmissionViewModel As ViewModel.SubmissionViewModel = CType(DataContext, ViewModel.SubmissionViewModel)
        If SubmissionViewModel IsNot Nothing Then
            SubmissionViewModel.Closing()
        End If
    End Sub

    Private Sub SubmissionInformationDialog_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.KeyDown
        Select Case e.Key
            Case Input.Key.Enter
                Me.Close()
        End Select
    End Sub

End Class
