' Models a postal address as postcode codes, two text lines, a city and a country ID. Each of
' these is held as a typed object rather than a plain string and written as its own child element
' when set.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class TradeAddressType

  ''' <summary>
  ''' Postcodes are an array of CodeType, so several PostcodeCode elements may appear, each with its
  ''' own listID and listVersionID attributes.
  ''' </summary>
  Private postcodeCodeField() As CodeType

  ''' <summary>
  ''' Only two address lines are available, and there is no property for text beyond them.
  ''' </summary>
  Private lineOneField As TextType

  Private lineTwoField As TextType

  Private cityNameField As TextType

  Private countryIDField As CountryIDType

  ''' <remarks/>
  <XmlElement("PostcodeCode")> _
  Public Property PostcodeCode() As CodeType()
    Get
      Return Me.postcodeCodeField
    End Get
    Set
      Me.postcodeCodeField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property LineOne() As TextType
    Get
      Return Me.lineOneField
    End Get
    Set
      Me.lineOneField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property LineTwo() As TextType
    Get
      Return Me.lineTwoField
    End Get
    Set
      Me.lineTwoField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property CityName() As TextType
    Get
      Return Me.cityNameField
    End Get
    Set
      Me.cityNameField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property CountryID() As CountryIDType
    Get
      Return Me.countryIDField
    End Get
    Set
      Me.countryIDField = Value
    End Set
  End Property
End Class
