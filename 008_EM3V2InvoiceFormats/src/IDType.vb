' Holds an identifier string as element text, plus two optional scheme attributes. All are stored
' in plain fields with no checks, so any string, including an empty one or Nothing, is accepted
' and passed to XmlSerializer as is.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")> _
Public Class IDType

  ''' <summary>
  ''' Emitted as an attribute without a namespace prefix, and left out entirely while it is Nothing.
  ''' </summary>
  Private schemeIDField As String

  Private schemeAgencyIDField As String

  Private valueField As String

  ''' <remarks/>
  <XmlAttribute(DataType:="token")> _
  Public Property schemeID() As String
    Get
      Return Me.schemeIDField
    End Get
    Set
      Me.schemeIDField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlAttribute(DataType:="token")> _
  Public Property schemeAgencyID() As String
    Get
      Return Me.schemeAgencyIDField
    End Get
    Set
      Me.schemeAgencyIDField = Value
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
