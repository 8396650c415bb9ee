''' <summary>
''' Holds the inputs for creating one booking: expense accounts, booking key, cost center and unit,
''' text, amount, tax rate, delivery date, invoice references and the booking rule it came from.
''' Numeric keys and codes start at -1 and strings start empty until a caller assigns them. The
''' second constructor fills only the rule-derived fields from a BookGlobalResult, so the caller
''' must set amounts, dates and invoice data afterwards.
''' </summary>
Class CreateBookingSetParameter
	Public Property ExpenseAccountA As String = ""
	Public Property BookingKey As Integer = 0
	Public Property CostCenter As String = ""
	Public Property BookingText As String = ""
	Public Property Datev_L_L_Code As Integer = -1
	Public Property CreditorAccount As Integer = -1
	Public Property DebitorAccount As Integer = -1
	Public Property ExpenseAccount2 As String = ""
	Public Property Amount As Decimal = 0
	''' <summary>
	''' No initializer, so this starts at the Date default of 1 January 0001, midnight.
	''' </summary>
	Public Property DeliveryDate As Date
	Public Property TaxRate As Decimal = -1
	Public Property InvoiceTableName As String = ""
    Public Property InvoiceTablePrimaryKeyID As Integer = -1
    Public Property InvoicePosition As Integer = -1
	Public Property ZusaRow As Global.EM3.V2.Base.Invoice = Nothing
    Public Property ItemRow As Global.EM3.V2.Base.InvoiceItem = Nothing
    Public Property UseDeliveryDate As Boolean = False
	Public Property AdjustDeliveryDate As Boolean = False
	Public Property IsPayable As Boolean = False
	''' <summary>
	''' The default is a one-element array holding an empty string, so Length is 1, not 0.
	''' </summary>
	Public Property ArticleDescription As String() = {""}
	Public Property Quantity As Decimal = 1
	Public Property PriceUnit As String = ""
	Public Property BookingRulePrimaryKeyID As Integer = -1
	Public Property BookingRuleTableName As String = ""
	Public Property BookingRuleName As String = ""
	Public Property EuInfoType As EuInfoTypes = EuInfoTypes.Keine_Info
	Public Property CostUnit As String = ""
	Public Property GroupName As String = ""
    Public Property TrimMode As VoucherNoTrimMode = VoucherNoTrimMode.TrimEnd

   
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Konstruktor aus BookGlobalResult (Neutrale Buchungsschnittstelle)
    ''' </summary>
    Public Sub New(br As InvoicesWithoutAccountingBooking.BookGlobalResult)
        ' Creditor and debitor accounts, amount, tax rate, quantity and invoice references are not
        ' copied and keep their defaults.
        Me.ExpenseAccountA = br.ExpenseAccountA
        Me.ExpenseAccount2 = br.ExpenseAccount2
        Me.BookingKey = br.BookingKey
        Me.CostCenter = br.CostCenter
        Me.BookingText = br.BookingText
        Me.Datev_L_L_Code = br.Datev_L_L_Code
        Me.IsPayable = br.IsPayable

        Me.BookingRulePrimaryKeyID = br.BookingRulePrimaryKeyID
        Me.BookingRuleTableName = br.BookingRuleTableName
        Me.BookingRuleName = br.BookingRuleName
        Me.EuInfoType = br.EuInfoType
        Me.CostUnit = br.CostUnit
    End Sub

End Class
