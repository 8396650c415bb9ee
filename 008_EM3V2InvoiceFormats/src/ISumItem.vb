''' <summary>
''' Read-only view of one tax-rate sum, with gross amount settable.
''' </summary>
Public Interface ISumItem
    ReadOnly Property NetAmount As Decimal
    Property GrossAmount As Decimal
    ReadOnly Property VatAmount As Decimal
    ReadOnly Property TaxRate As Decimal
End Interface
