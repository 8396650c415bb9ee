Namespace EM3.V2.Base
''' <summary>
''' An account assignment (Kontierposten) of an invoice as the rules and the booking read it. The
''' parsers deliver theirs as EM3.V2.InvoiceFormats.AccountAssignment; this is the model read back
''' from tabAccountAssignments.
''' </summary>
Public Class AccountAssignment

    Public Property Id As Integer
    Public Property AccountNo As Integer
    Public Property BookingKey As Integer
    Public Property AmountGroup As String
    Public Property GoodsDescription As String
    Public Property AmountNet As Decimal
    Public Property AmountVat As Decimal
    Public Property AmountGross As Decimal
    Public Property GoodsTotalNet As Decimal
    Public Property TaxRate As Decimal

End Class
End Namespace
