' Describes a trade party by identifiers, a name, contacts, a postal address and tax
' registrations. SupplyChainTradeAgreementType uses it for its seller, buyer and end-user roles.
' Array members flatten into repeated elements, while single members write one element when set.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class TradePartyType

  ''' <summary>
  ''' ID and GlobalID are both IDType arrays that differ only in element name. Any scheme is given
  ''' by the schemeID and schemeAgencyID attributes on each entry.
  ''' </summary>
  Private idField() As IDType

  Private globalIDField() As IDType

  Private nameField As TextType

  ''' <summary>
  ''' A party may list several contacts, each a TradeContactType written as a DefinedTradeContact
  ''' element.
  ''' </summary>
  Private definedTradeContactField() As TradeContactType

  ''' <summary>
  ''' Holds one postal address per party.
  ''' </summary>
  Private postalTradeAddressField As TradeAddressType

  Private specifiedTaxRegistrationField() As TaxRegistrationType

  ''' <remarks/>
  <XmlElement("ID")> _
  Public Property ID() As IDType()
    Get
      Return Me.idField
    End Get
    Set
      Me.idField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("GlobalID")> _
  Public Property GlobalID() As IDType()
    Get
      Return Me.globalIDField
    End Get
    Set
      Me.globalIDField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property Name() As TextType
    Get
      Return Me.nameField
    End Get
    Set
      Me.nameField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("DefinedTradeContact")> _
  Public Property DefinedTradeContact() As TradeContactType()
    Get
      Return Me.definedTradeContactField
    End Get
    Set
      Me.definedTradeContactField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property PostalTradeAddress() As TradeAddressType
    Get
      Return Me.postalTradeAddressField
    End Get
    Set
      Me.postalTradeAddressField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("SpecifiedTaxRegistration")> _
  Public Property SpecifiedTaxRegistration() As TaxRegistrationType()
    Get
      Return Me.specifiedTaxRegistrationField
    End Get
    Set
      Me.specifiedTaxRegistrationField = Value
    End Set
  End Property
End Class
