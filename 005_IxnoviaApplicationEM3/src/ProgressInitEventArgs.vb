''' <summary>
''' Carries the values needed to start a progress display: a message, the minimum and maximum of the
''' range, and whether a cancel button is shown. The constructor, the only way to set them, replaces
''' all four field defaults of an empty message, a 0 to 1 range and no cancel button.
''' </summary>
Friend Class ProgressInitEventArgs
    Private _Message As String = ""
    Private _Min As Integer = 0
    Private _Max As Integer = 1
    Private _ShowCancelButton As Boolean = False


    Friend Sub New(ByVal message As String, ByVal min As Integer, ByVal max As Integer, ByVal showCancelButton As Boolean)
        _Message = message
        _Min = min
        _Max = max
        _ShowCancelButton = showCancelButton
    End Sub

    Friend ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Friend ReadOnly Property Min() As Integer
        Get
            Return _Min
        End Get
    End Property

    Friend ReadOnly Property Max() As Integer
        Get
            Return _Max
        End Get
    End Property

    Friend ReadOnly Property ShowCancelButton() As Boolean
        Get
            Return _ShowCancelButton
        End Get
    End Property
End Class
