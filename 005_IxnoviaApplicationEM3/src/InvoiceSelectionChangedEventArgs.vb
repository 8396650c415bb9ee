''' <summary>
''' Event data holding the ID of a newly selected invoice, set once and read-only.
''' </summary>
Public Class InvoiceSelectionChangedEventArgs
    Inherits EventArgs

    Private _InvoiceID As Integer = 0

    Friend Sub New(ByVal invoiceID As Integer)
        _InvoiceID = invoiceID
    End Sub

    Friend ReadOnly Property InvoiceID() As Integer
        Get
            Return _InvoiceID
        End Get
    End Property

End Class
