''' <summary>
''' Holds a progress message text that is set once and read through a Friend property.
''' </summary>
Class ProgressNextEventArgs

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
