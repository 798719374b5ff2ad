Namespace ViewModel
    ''' <summary>
    ''' Backs SubmissionInformationDialog: the bindings read SubmissionInformation, and Closing
    ''' reports the information once the dialog shuts.
    ''' </summary>
    Public Class SubmissionViewModel

        Public Event SubmissionInformationChanged As EventHandler(Of ERecordingEventArgs(Of SubmissionInformation))

        Public Property SubmissionInformation As SubmissionInformation

        Public Sub New(submissionInformation As SubmissionInformation)
            Me.SubmissionInformation = submissionInformation
        End Sub

        ''' <summary>
        ''' Raises SubmissionInformationChanged only when the information was marked dirty.
        ''' </summary>
        Public Sub Closing()
            If SubmissionInformation.IsDirty Then
                RaiseEvent SubmissionInformationChanged(Me, New ERecordingEventArgs(Of SubmissionInformation)(SubmissionInformation))
            End If
        End Sub

    End Class
End Namespace
