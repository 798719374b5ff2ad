Namespace ViewModel
    ''' <summary>
    ''' Backs ClientInformationDialog: the bindings read ClientInformation, and Closing reports the
    ''' information once the dialog shuts.
    ''' </summary>
    Public Class ClientViewModel

        Public Event ClientInformationChanged As EventHandler(Of ERecordingEventArgs(Of ClientInformation))

        Public Property ClientInformation As ClientInformation

        Public Sub New(clientInformation As ClientInformation)
            Me.ClientInformation = clientInformation
        End Sub

        ''' <summary>
        ''' Raises ClientInformationChanged only when the information was marked dirty.
        ''' </summary>
        Public Sub Closing()
            If ClientInformation.IsDirty Then
                RaiseEvent ClientInformationChanged(Me, New ERecordingEventArgs(Of ClientInformation)(ClientInformation))
            End If
        End Sub

    End Class
End Namespace
