Imports ixnovia.Math

Public Class ParserInvoiceItem
	Implements ISumItem
	Implements IAmountAndTaxRate

	Public Sub New(positionNo As Integer, taxRate As Decimal, totalPriceNet As Decimal, totalPriceGross As Decimal, grossAmountWasCalculated As Boolean)

		' Only positionNo is checked; values below 1 throw an ApplicationException.
		If positionNo < 1 Then
			Throw New ApplicationException("Die Positionsnummer darf nicht kleiner als 1 sein.")
		End If

		_PositionNo = positionNo
		_TaxRate = taxRate
		_NetAmount = Math.Round(totalPriceNet, 2, MidpointRounding.AwayFromZero)
		Me.GrossAmount = Math.Round(totalPriceGross, 2, MidpointRounding.AwayFromZero)
		' VAT comes from the already rounded gross minus net, not from taxRate, so both must be
		' set first. Net 10.004 and gross 11.906 become 10.00 and 11.91, giving VAT 1.91.
		_VatAmount = Math.Round(Me.GrossAmount - Me.NetAmount, 2, MidpointRounding.AwayFromZero)
		_GrossAmountWasCalculated = grossAmountWasCalculated
		Me.GroupDescription = ""
		Me.GoodsGroup = ""
		Me.ArticleGroup = ""
		Me.ArticleDescription = ""
		Me.AdditionalArticleDescription = ""
		Me.ArticleNumbers = New List(Of ArticleNumber)
		' Starts as one unit with EAN -1, and uses empty strings and an empty list instead of
		' Nothing.
		Me.EAN = -1
		Me.Quantity = 1
		Me.PriceUnit = ""
		Me.OrderNo = ""
		' Date is a value type, so Nothing gives Date.MinValue here.
		Me.DeliveryDate = Nothing
		Me.ShippingOrderNo = ""
		Me.InvoiceItemStoreNo = ""
		Me.Discount = 0
		Me.UnitPriceNet = 0
	End Sub

	Private _PositionNo As Integer
	Public ReadOnly Property PositionNo() As Integer
		Get
			Return _PositionNo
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

	''' <summary>
	''' Setting GrossAmount after construction leaves VatAmount unchanged.
	''' </summary>
	Public Property GrossAmount As Decimal Implements ISumItem.GrossAmount

	Private _VatAmount As Decimal
	Public ReadOnly Property VatAmount() As Decimal Implements ISumItem.VatAmount
		Get
			Return _VatAmount
		End Get
	End Property

	Private _GrossAmountWasCalculated As Boolean
	Public ReadOnly Property GrossAmountWasCalculated() As Boolean
		Get
			Return _GrossAmountWasCalculated
		End Get
	End Property

	Public Property GroupDescription As String

	Public Property ArticleGroup As String

	Public Property GoodsGroup As String

	Public Property ArticleDescription As String

	Public Property AdditionalArticleDescription As String

	Public Property ArticleNumbers As List(Of ArticleNumber)

	Public Property EAN As Long

	Public Property Quantity As Decimal

	Public Property PriceUnit As String

	Public Property OrderNo As String

	Public Property DeliveryDate As Date

	Public Property ShippingOrderNo As String

	Public Property InvoiceItemStoreNo As String

	Public Property Discount As Decimal

	Public Property UnitPriceNet As Decimal

End Class
