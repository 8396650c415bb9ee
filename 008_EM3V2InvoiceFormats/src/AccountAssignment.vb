Imports ixnovia.Math

''' <summary>
''' Ledger posting for one import line. Net, VAT, gross and goods total are stored independently,
''' and nothing checks that net plus VAT equals gross.
''' </summary>
Public Class AccountAssignment
	Implements ISumItem
	Implements IAmountAndTaxRate

	Public Sub New(importLine As Integer, accountNo As Integer, bookingKey As Integer, taxRate As Decimal, amountNet As Decimal, amountVAT As Decimal, amountGross As Decimal, goodsTotalNet As Decimal, grossAmountWasCalculated As Boolean)
		_ImportLine = importLine
		_AccountNo = accountNo
		_BookingKey = bookingKey
		_TaxRate = taxRate
		' Rounds to cents with midpoints away from zero, so 2.345 becomes 2.35 and -2.345 becomes
		' -2.35.
		_NetAmount = Math.Round(amountNet, 2, MidpointRounding.AwayFromZero)
		_VatAmount = Math.Round(amountVAT, 2, MidpointRounding.AwayFromZero)
		' GrossAmount stays writable, so a later assignment skips this rounding.
		Me.GrossAmount = Math.Round(amountGross, 2, MidpointRounding.AwayFromZero)
		_GoodsTotalNet = Math.Round(goodsTotalNet, 2, MidpointRounding.AwayFromZero)
		_GrossAmountWasCalculated = grossAmountWasCalculated
		' String properties start empty rather than Nothing.
		Me.AmountGroup = ""
		Me.GoodsDescription = ""
	End Sub

	Private _ImportLine As Integer
	Public ReadOnly Property ImportLine() As Integer
		Get
			Return _ImportLine
		End Get
	End Property

	Private _AccountNo As Integer
	Public ReadOnly Property AccountNo() As Integer
		Get
			Return _AccountNo
		End Get
	End Property

	Private _BookingKey As Integer
	Public ReadOnly Property BookingKey() As Integer
		Get
			Return _BookingKey
		End Get
	End Property

	Private _TaxRate As Decimal
	Public ReadOnly Property TaxRate() As Decimal Implements IAmountAndTaxRate.TaxRate, ISumItem.TaxRate
		Get
			Return _TaxRate
		End Get
	End Property

	Private _NetAmount As Decimal
	''' <summary>
	''' The amount a surcharge without tax rate is split by: the net amount.
	''' </summary>
	Public ReadOnly Property Amount As Decimal Implements IAmountAndTaxRate.Amount
		Get
			Return NetAmount
		End Get
	End Property

	Public ReadOnly Property NetAmount() As Decimal Implements ISumItem.NetAmount
		Get
			Return _NetAmount
		End Get
	End Property

	Private _VatAmount As Decimal
	Public ReadOnly Property VatAmount() As Decimal Implements ISumItem.VatAmount
		Get
			Return _VatAmount
		End Get
	End Property

	Public Property GrossAmount As Decimal Implements ISumItem.GrossAmount

	Private _GoodsTotalNet As Decimal
	Public ReadOnly Property GoodsTotalNet() As Decimal
		Get
			Return _GoodsTotalNet
		End Get
	End Property

	Private _GrossAmountWasCalculated As Boolean
	Public ReadOnly Property GrossAmountWasCalculated() As Boolean
		Get
			Return _GrossAmountWasCalculated
		End Get
	End Property

	Private _AmountGroup As String
	Public Property AmountGroup As String
		Get
			Return _AmountGroup
		End Get
		Set(value As String)
			_AmountGroup = value
		End Set
	End Property

	Private _GoodsDescription As String
	Public Property GoodsDescription As String
		Get
			Return _GoodsDescription
		End Get
		Set(value As String)
			_GoodsDescription = value
		End Set
	End Property


End Class
