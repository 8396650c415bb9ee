' Carries one string as an element's text content, with two optional string attributes beside it.
' All three sit in plain fields that start as Nothing, and nothing checks them when they are set,
' so XmlSerializer does all the reading and writing of the XML.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")> _
Public Class CodeType

  ''' <summary>
  ''' Written as an unqualified attribute only when not Nothing, because XmlSerializer leaves null
  ''' attribute values out.
  ''' </summary>
  Private listIDField As String

  Private listVersionIDField As String

  Private valueField As String

  ''' <remarks/>
  <XmlAttribute(DataType:="token")> _
  Public Property listID() As String
    Get
      Return Me.listIDField
    End Get
    Set
      Me.listIDField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlAttribute(DataType:="token")> _
  Public Property listVersionID() As String
    Get
      Return Me.listVersionIDField
    End Get
    Set
      Me.listVersionIDField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlText(DataType:="token")> _
  Public Property Value() As String
    Get
      Return Me.valueField
    End Get
    Set
      Me.valueField = Value
    End Set
  End Property
End Class
