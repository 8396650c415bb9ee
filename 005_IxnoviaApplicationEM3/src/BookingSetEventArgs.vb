''' <summary>
''' Carries a booking set ID and an invoice ID as event data; both are set once by the Friend
''' constructor and exposed only through read-only Friend properties.
''' </summary>
Public Class BookingSetEventArgs
    Inherits EventArgs
    Private _BookingSetID As Integer = 0
    Private _InvoiceID As Integer = 0

    Friend Sub New(ByVal bookingSetID As Integer, ByVal invoiceID As Integer)
        _BookingSetID = bookingSetID
        _InvoiceID = invoiceID
    End Sub

    Friend ReadOnly Property BookingSetID() As Integer
        Get
            Return _BookingSetID
        End Get
    End Property

    Friend ReadOnly Property InvoiceID() As Integer
        Get
            Return _InvoiceID
        End Get
    End Property
End Class
