Namespace DocumentAPI
    ''' <summary>
    ''' Carries one event payload of type T, set only by the constructor and exposed read-only
    ''' through Value.
    ''' </summary>
    Public Class DocumentAPIEventArgs(Of T)
        Inherits EventArgs

        Private _objectValue As T = Nothing
        Public ReadOnly Property Value As T
            Get
                Return _objectValue
            End Get
        End Property

        Public Sub New(value As T)
            _objectValue = value
        End Sub
    End Class
End Namespace
