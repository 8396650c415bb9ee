''' <summary>
''' Holds the values of one booking: accounts, cost assignments, voucher data, tax, currency, text,
''' amounts and quantity. It also holds a sequence of tabDatevBookingSetsRow rows.
''' </summary>
Public Class CompressedBooking

    Friend Property Account As Integer = 0
    Friend Property ContraAccount As Integer = 0
    Friend Property CostCenter As String = ""
    Friend Property CostUnit As String = ""
    Friend Property BookingKey As Integer = 0
    Friend Property VoucherNo1 As String = ""
    ''' <summary>
    ''' Nothing for a Date is its default value, DateTime.MinValue, so an unset voucher date reads
    ''' as MinValue rather than as a null.
    ''' </summary>
    Friend Property VoucherDate As Date = Nothing
    Friend Property DebitCredit As String = ""
    Friend Property TaxRate As Decimal = 0
    Friend Property Currency As String = ""
    Friend Property CurrencyExchangeRate As Decimal
    Friend Property EUInfo As String = ""
    Friend Property Datev_L_L_Code As Integer = 0
    Friend Property BookingText As String = ""
    ''' <summary>
    ''' Unlike the other strings, both amounts default to Nothing rather than "", so readers must
    ''' check for Nothing before using them.
    ''' </summary>
    Friend Property SumAmount As String = Nothing
    Friend Property ForeignSumAmount As String = Nothing
    Friend Property Quantity As String = ""
    Friend Property BookingSetLines As IEnumerable(Of DataSession.tabDatevBookingSetsRow) = Nothing

End Class
