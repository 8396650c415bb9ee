' Collects the parties, delivery terms, referenced documents and prices of a trade;
' SupplyChainTradeLineItemType uses it to hold these for a single line. Single-valued members
' serialize as one child element each when not Nothing. Array members flatten into repeated
' siblings named by their XmlElement attribute. Nothing here checks which members are filled in,
' so that is left to whoever builds the object graph.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class SupplyChainTradeAgreementType

  ''' <summary>
  ''' Buyer references are free text and may repeat, each written as its own BuyerReference element.
  ''' </summary>
  Private buyerReferenceField() As TextType

  ''' <summary>
  ''' The seller, buyer and end-user parties share TradePartyType, so one instance could be assigned
  ''' to more than one of them. XmlSerializer keeps no references, so it then writes a full copy of
  ''' that party under each element name.
  ''' </summary>
  Private sellerTradePartyField As TradePartyType

  Private buyerTradePartyField As TradePartyType

  Private productEndUserTradePartyField As TradePartyType

  Private applicableTradeDeliveryTermsField As TradeDeliveryTermsType

  ''' <summary>
  ''' Four ReferencedDocumentType lists keep buyer orders, contracts, additional documents and
  ''' customer orders apart only by element name. A document object itself carries no marker of
  ''' which list it came from.
  ''' </summary>
  Private buyerOrderReferencedDocumentField() As ReferencedDocumentType

  Private contractReferencedDocumentField() As ReferencedDocumentType

  Private additionalReferencedDocumentField() As ReferencedDocumentType

  ''' <summary>
  ''' Gross and net prices are separate TradePriceType arrays, and nothing in this class links their
  ''' entries, so index 0 of one is not tied to index 0 of the other.
  ''' </summary>
  Private grossPriceProductTradePriceField() As TradePriceType

  Private netPriceProductTradePriceField() As TradePriceType

  ''' <summary>
  ''' XmlSerializer writes elements in property order, which in practice is declaration order, so
  ''' CustomerOrderReferencedDocument elements come after the prices. Moving this property changes
  ''' the element order in the XML.
  ''' </summary>
  Private customerOrderReferencedDocumentField() As ReferencedDocumentType

  ''' <remarks/>
  <XmlElement("BuyerReference")> _
  Public Property BuyerReference() As TextType()
    Get
      Return Me.buyerReferenceField
    End Get
    Set
      Me.buyerReferenceField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SellerTradeParty() As TradePartyType
    Get
      Return Me.sellerTradePartyField
    End Get
    Set
      Me.sellerTradePartyField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property BuyerTradeParty() As TradePartyType
    Get
      Return Me.buyerTradePartyField
    End Get
    Set
      Me.buyerTradePartyField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property ProductEndUserTradeParty() As TradePartyType
    Get
      Return Me.productEndUserTradePartyField
    End Get
    Set
      Me.productEndUserTradePartyField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property ApplicableTradeDeliveryTerms() As TradeDeliveryTermsType
    Get
      Return Me.applicableTradeDeliveryTermsField
    End Get
    Set
      Me.applicableTradeDeliveryTermsField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("BuyerOrderReferencedDocument")> _
  Public Property BuyerOrderReferencedDocument() As ReferencedDocumentType()
    Get
      Return Me.buyerOrderReferencedDocumentField
    End Get
    Set
      Me.buyerOrderReferencedDocumentField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("ContractReferencedDocument")> _
  Public Property ContractReferencedDocument() As ReferencedDocumentType()
    Get
      Return Me.contractReferencedDocumentField
    End Get
    Set
      Me.contractReferencedDocumentField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("AdditionalReferencedDocument")> _
  Public Property AdditionalReferencedDocument() As ReferencedDocumentType()
    Get
      Return Me.additionalReferencedDocumentField
    End Get
    Set
      Me.additionalReferencedDocumentField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("GrossPriceProductTradePrice")> _
  Public Property GrossPriceProductTradePrice() As TradePriceType()
    Get
      Return Me.grossPriceProductTradePriceField
    End Get
    Set
      Me.grossPriceProductTradePriceField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("NetPriceProductTradePrice")> _
  Public Property NetPriceProductTradePrice() As TradePriceType()
    Get
      Return Me.netPriceProductTradePriceField
    End Get
    Set
      Me.netPriceProductTradePriceField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("CustomerOrderReferencedDocument")> _
  Public Property CustomerOrderReferencedDocument() As ReferencedDocumentType()
    Get
      Return Me.customerOrderReferencedDocumentField
    End Get
    Set
      Me.customerOrderReferencedDocumentField = Value
    End Set
  End Property
End Class
