Namespace Ixnovia.Math
''' <summary>
''' A net amount and its VAT at one VAT percentage. GrossAmount is their sum.
''' </summary>
Public Class InvoiceItemAmount

    Public Sub New(netAmount As Decimal, vatAmount As Decimal, vatPercentage As Decimal)
        _NetAmount = netAmount
        _VatAmount = vatAmount
        _VATPercentage = vatPercentage
    End Sub

    Public ReadOnly Property NetAmount As Decimal
    Public ReadOnly Property VatAmount As Decimal
    Public ReadOnly Property VATPercentage As Decimal

    Public ReadOnly Property GrossAmount As Decimal
        Get
            Return NetAmount + VatAmount
        End Get
    End Property

End Class
End Namespace
