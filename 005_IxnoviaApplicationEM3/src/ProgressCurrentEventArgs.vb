''' <summary>
''' Carries a single progress message, which is set at construction and exposed read-only through
''' Message.
''' </summary>
Friend Class ProgressCurrentEventArgs
    Private _Message As String = ""
    Friend Sub New(ByVal message As String)
        _Message = message
    End Sub

    Friend ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property
End Class
