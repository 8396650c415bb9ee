Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' A CID instance is the root node for all financial transactions
'''	It contains a document header (ExchangedDocument) and at exactly one of the following transaction information elements:
''' - Supply Chain Trade transaction information as prepared with regard to 1:1 transactions (one message for one order, one dispatch advice, one invoice, etc)
''' - Consignment transaction information according as provided with some supply chain business transaction (such as despatch advice, inventory report, freight invoice or forwarder's credit invoice).
''' - Business Document Chain transaction information when not operating in just a two-party supply chain setting but linking multiple business documents involving two and possibly multiple more partiesin a trade collaboration that forms a business network.
''' - Business Process transaction information for transmitting information that does not originate in any one supply chain document, for example, a ship's manifest, bill of lading, or transhipment advice.
''' </summary>
<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:ferd:CrossIndustryDocument:invoice:1p0"), XmlRoot("CrossIndustryDocument", [Namespace]:="urn:ferd:CrossIndustryDocument:invoice:1p0", IsNullable:=False)> _
Public Class CrossIndustryDocumentType

  ''' <summary>
  ''' Reading succeeds only if the root element is CrossIndustryDocument in the urn:ferd namespace.
  ''' Each property below has no XmlElement attribute, so it becomes a child element named after the
  ''' property, in that same namespace.
  ''' </summary>
  Private specifiedExchangedDocumentContextField As ExchangedDocumentContextType

  Private headerExchangedDocumentField As ExchangedDocumentType

  ''' <summary>
  ''' Only the supply chain trade transaction branch is mapped. On read, the serializer skips any
  ''' other transaction element, so its data is lost on a round trip.
  ''' </summary>
  Private specifiedSupplyChainTradeTransactionField As SupplyChainTradeTransactionType

  ''' <remarks/>
  Public Property SpecifiedExchangedDocumentContext() As ExchangedDocumentContextType
    Get
      Return Me.specifiedExchangedDocumentContextField
    End Get
    Set
      Me.specifiedExchangedDocumentContextField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property HeaderExchangedDocument() As ExchangedDocumentType
    Get
      Return Me.headerExchangedDocumentField
    End Get
    Set
      Me.headerExchangedDocumentField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SpecifiedSupplyChainTradeTransaction() As SupplyChainTradeTransactionType
    Get
      Return Me.specifiedSupplyChainTradeTransactionField
    End Get
    Set
      Me.specifiedSupplyChainTradeTransactionField = Value
    End Set
  End Property
End Class
