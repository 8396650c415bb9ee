' Describes a component product by its identifiers, names, descriptions and unit quantities.
' TradeProductType holds an array of these, which lets one traded product list the products it
' includes. The identifier and text members match the ones on TradeProductType.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class ReferencedProductType

  ''' <summary>
  ''' Global IDs may repeat, while the seller-assigned and buyer-assigned IDs are single IDType
  ''' values, each written as one element when set.
  ''' </summary>
  Private globalIDField() As IDType

  Private sellerAssignedIDField As IDType

  Private buyerAssignedIDField As IDType

  Private nameField() As TextType

  Private descriptionField() As TextType

  ''' <summary>
  ''' Each QuantityType becomes a separate UnitQuantity element, in the order of the array.
  ''' </summary>
  Private unitQuantityField() As QuantityType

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
  <XmlElement("UnitQuantity")> _
  Public Property UnitQuantity() As QuantityType()
    Get
      Return Me.unitQuantityField
    End Get
    Set
      Me.unitQuantityField = Value
    End Set
  End Property
End Class
