' Plain data holder for one invoice line: position and group data, article description and
' numbers, quantity, prices, tax rate, and order and delivery references, with no logic of its
' own.
Namespace EM3.V2.Base
''' <summary>
''' Eigenschaften entfernt, die vom Mapping/Scripting nicht bedient werden können
''' </summary>
<DebuggerDisplay("{PositionNo} '{ArticleDescription}' {Taxrate}% {TotalPriceNet}")>
Public Class InvoiceItem
    'wird erzeugt von: 
    'clsMappingTable.vb/Private Function AddInvoiceItemsToTable(ByVal CurrentPDF As clsPDF) As Integer

    Public Property PositionNo As Integer
    Public Property GoodsGroup As String
    Public Property ArticleGroup As String
    Public Property ArticleDescription As String
    Public Property AdditionalArticleDescription As String
    ''' <summary>
    ''' Stored as a number, so any leading zeros in the code are not kept.
    ''' </summary>
    Public Property EAN As Long
    Public Property Quantity As Decimal
    Public Property PriceUnit As String
    Public Property Discount As Decimal
    ''' <summary>
    ''' Shown with a percent sign in the debugger view above the class.
    ''' </summary>
    Public Property TaxRate As Decimal
    Public Property UnitPriceNet As Decimal
    Public Property TotalPriceNet As Decimal
    Public Property TotalPriceGross As Decimal
    Public Property OrderNo As String
    ''' <summary>
    ''' A value type, so it holds DateTime.MinValue when never set.
    ''' </summary>
    Public Property DeliveryDate As DateTime
    Public Property ShippingOrderNo As String
    Public Property InvoiceItemStoreNo As String
    Public Property SenderArticleNumber As String
    Public Property ReceiverArticleNumber As String
    Public Property ManufacturerArticleNumber As String
    Public Property GroupDescription As String
    Public Property Id As Integer

End Class
End Namespace
