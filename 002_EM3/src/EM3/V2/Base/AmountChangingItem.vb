Namespace EM3.V2.Base
''' <summary>
''' A surcharge or discount on the whole invoice (freight, deposit, bonus). Only the gross amount
''' is kept.
''' </summary>
Public Class AmountChangingItem

    Public Property Id As Integer
    Public Property Name As String
    Public Property Gross As Decimal
    Public Property TaxRate As Decimal
    Public Property VatType As EM3Invoice.SumAmountVATTypes
    Public Property ItemType As EM3Invoice.InvoiceAmountChangingItemTypes

End Class
End Namespace
