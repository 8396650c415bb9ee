' Ties one line item together from a line document plus agreement, delivery, settlement and
' product objects, each serialized as a single child element. Reusing
' SupplyChainTradeAgreementType lets parties, references and prices be given per line, and
' TradeProductType describes what the line covers. All five members are single references that
' start as Nothing and are left out of the XML until set.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class SupplyChainTradeLineItemType

  ''' <summary>
  ''' Declared first, so in practice AssociatedDocumentLineDocument is the first child element
  ''' written.
  ''' </summary>
  Private associatedDocumentLineDocumentField As DocumentLineDocumentType

  ''' <summary>
  ''' Holds a whole agreement object, so any of its members may be filled in for this line, not only
  ''' the prices.
  ''' </summary>
  Private specifiedSupplyChainTradeAgreementField As SupplyChainTradeAgreementType

  Private specifiedSupplyChainTradeDeliveryField As SupplyChainTradeDeliveryType

  Private specifiedSupplyChainTradeSettlementField As SupplyChainTradeSettlementType

  ''' <summary>
  ''' Holds one product per line, so several products need several line items.
  ''' </summary>
  Private specifiedTradeProductField As TradeProductType

  ''' <remarks/>
  Public Property AssociatedDocumentLineDocument() As DocumentLineDocumentType
    Get
      Return Me.associatedDocumentLineDocumentField
    End Get
    Set
      Me.associatedDocumentLineDocumentField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SpecifiedSupplyChainTradeAgreement() As SupplyChainTradeAgreementType
    Get
      Return Me.specifiedSupplyChainTradeAgreementField
    End Get
    Set
      Me.specifiedSupplyChainTradeAgreementField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SpecifiedSupplyChainTradeDelivery() As SupplyChainTradeDeliveryType
    Get
      Return Me.specifiedSupplyChainTradeDeliveryField
    End Get
    Set
      Me.specifiedSupplyChainTradeDeliveryField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SpecifiedSupplyChainTradeSettlement() As SupplyChainTradeSettlementType
    Get
      Return Me.specifiedSupplyChainTradeSettlementField
    End Get
    Set
      Me.specifiedSupplyChainTradeSettlementField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SpecifiedTradeProduct() As TradeProductType
    Get
      Return Me.specifiedTradeProductField
    End Get
    Set
      Me.specifiedTradeProductField = Value
    End Set
  End Property
End Class
