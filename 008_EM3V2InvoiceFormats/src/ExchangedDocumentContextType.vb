' Groups one test flag with two lists of context parameters under the
' ReusableAggregateBusinessInformationEntity namespace. XmlSerializer writes each list as repeated
' sibling elements rather than as a wrapped array.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class ExchangedDocumentContextType

  ''' <summary>
  ''' Written as a child element named TestIndicator. While it is Nothing the element is left out,
  ''' and the field stays Nothing after reading XML that lacks it.
  ''' </summary>
  Private testIndicatorField As IndicatorType

  ''' <summary>
  ''' Each entry becomes its own BusinessProcessSpecifiedDocumentContextParameter element, and on
  ''' reading the array is rebuilt from these repeated elements; the guideline list below works the
  ''' same way under its own element name.
  ''' </summary>
  Private businessProcessSpecifiedDocumentContextParameterField() As DocumentContextParameterType

  Private guidelineSpecifiedDocumentContextParameterField() As DocumentContextParameterType

  ''' <remarks/>
  Public Property TestIndicator() As IndicatorType
    Get
      Return Me.testIndicatorField
    End Get
    Set
      Me.testIndicatorField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("BusinessProcessSpecifiedDocumentContextParameter")> _
  Public Property BusinessProcessSpecifiedDocumentContextParameter() As DocumentContextParameterType()
    Get
      Return Me.businessProcessSpecifiedDocumentContextParameterField
    End Get
    Set
      Me.businessProcessSpecifiedDocumentContextParameterField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("GuidelineSpecifiedDocumentContextParameter")> _
  Public Property GuidelineSpecifiedDocumentContextParameter() As DocumentContextParameterType()
    Get
      Return Me.guidelineSpecifiedDocumentContextParameterField
    End Get
    Set
      Me.guidelineSpecifiedDocumentContextParameterField = Value
    End Set
  End Property
End Class
