Namespace Ixnovia.Math
''' <summary>
''' An amount with the tax rate (in percent) it is taxed at, e.g. an invoice item or an account
''' assignment whose amount a surcharge is split by.
''' </summary>
Public Interface IAmountAndTaxRate
    ReadOnly Property Amount As Decimal
    ReadOnly Property TaxRate As Decimal
End Interface
End Namespace
