' Describes the product of a trade line through identifiers, names, descriptions, characteristics,
' classifications, origin countries and included products. SupplyChainTradeLineItemType holds one
' of these per line. Most arrays flatten into repeated sibling elements, but origin countries are
' written inside one wrapper element, so the two kinds of list serialize differently.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class TradeProductType

  ''' <summary>
  ''' Uses the same identifier layout as ReferencedProductType: repeatable global IDs, and single
  ''' seller-assigned and buyer-assigned IDs.
  ''' </summary>
  Private globalIDField() As IDType

  Private sellerAssignedIDField As IDType

  Private buyerAssignedIDField As IDType

  Private nameField() As TextType

  Private descriptionField() As TextType

  Private applicableProductCharacteristicField() As ProductCharacteristicType

  Private designatedProductClassificationField() As ProductClassificationType

  ''' <summary>
  ''' This array has XmlArrayItem instead of XmlElement, so XmlSerializer writes one
  ''' OriginTradeCountry wrapper holding an ID element per entry. Two countries, for example, give
  ''' one OriginTradeCountry element with two ID children.
  ''' </summary>
  Private originTradeCountryField() As CountryIDType

  ''' <summary>
  ''' Each entry is a ReferencedProductType, which nests a component product's IDs, names and unit
  ''' quantities inside this product. Nesting stops at one level because ReferencedProductType has
  ''' no list of included products of its own.
  ''' </summary>
  Private includedReferencedProductField() As ReferencedProductType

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
  Public Property SellerAssignedID() As IDType
    Get
      Return Me.sellerAssignedIDField
    End Get
    Set
      Me.sellerAssignedIDField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property BuyerAssignedID() As IDType
    Get
      Return Me.buyerAssignedIDField
    End Get
    Set
      Me.buyerAssignedIDField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("Name")> _
  Public Property Name() As TextType()
    Get
      Return Me.nameField
    End Get
    Set
      Me.nameField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("Description")> _
  Public Property Description() As TextType()
    Get
      Return Me.descriptionField
    End Get
    Set
      Me.descriptionField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("ApplicableProductCharacteristic")> _
  Public Property ApplicableProductCharacteristic() As ProductCharacteristicType()
    Get
      Return Me.applicableProductCharacteristicField
    End Get
    Set
      Me.applicableProductCharacteristicField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("DesignatedProductClassification")> _
  Public Property DesignatedProductClassification() As ProductClassificationType()
    Get
      Return Me.designatedProductClassificationField
    End Get
    Set
      Me.designatedProductClassificationField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlArrayItem("ID", GetType(CountryIDType), IsNullable:=False)> _
  Public Property OriginTradeCountry() As CountryIDType()
    Get
      Return Me.originTradeCountryField
    End Get
    Set
      Me.originTradeCountryField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("IncludedReferencedProduct")> _
  Public Property IncludedReferencedProduct() As ReferencedProductType()
    Get
      Return Me.includedReferencedProductField
    End Get
    Set
      Me.includedReferencedProductField = Value
    End Set
  End Property
End Class
