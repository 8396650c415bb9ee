' Data holder for one invoice sum row: gross, net and VAT amounts with their tax rate, classified
' by EM3Invoice's level, VAT-type and changing-item enums.
Namespace EM3.V2.Base
Public Class SumAmount

    Public Property Id As Integer
    Public Property No As Integer
    Public Property Gross As Decimal
    Public Property Name As String
    Public Property TaxRate As Decimal
    Public Property Net As Decimal
    Public Property VAT As Decimal
    Public Property Level As EM3Invoice.SumAmountLevels
    Public Property VatType As EM3Invoice.SumAmountVATTypes

    Public Property ItemType As EM3Invoice.SumAmountChangingItemTypes

End Class
End Namespace
