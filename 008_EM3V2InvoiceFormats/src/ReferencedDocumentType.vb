' Refers to another document through identifiers, an optional line ID, a type code, a reference
' code and an issue date string. Each member is written as a child element in the
' ReusableAggregateBusinessInformationEntity namespace.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class ReferencedDocumentType

  ''' <summary>
  ''' Kept as a raw string, with no date parsing or format check here, so whatever text is set is
  ''' written unchanged and read back verbatim.
  ''' </summary>
  Private issueDateTimeField As String

  Private lineIDField As IDType

  Private typeCodeField As DocumentCodeType

  ''' <summary>
  ''' The only list in this class: several IDs serialize as consecutive ID elements.
  ''' </summary>
  Private idField() As IDType

  Private referenceTypeCodeField As ReferenceCodeType

  ''' <remarks/>
  Public Property IssueDateTime() As String
    Get
      Return Me.issueDateTimeField
    End Get
    Set
      Me.issueDateTimeField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property LineID() As IDType
    Get
      Return Me.lineIDField
    End Get
    Set
      Me.lineIDField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property TypeCode() As DocumentCodeType
    Get
      Return Me.typeCodeField
    End Get
    Set
      Me.typeCodeField = Value
    End Set
  End Property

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
  Public Property ReferenceTypeCode() As ReferenceCodeType
    Get
      Return Me.referenceTypeCodeField
    End Get
    Set
      Me.referenceTypeCodeField = Value
    End Set
  End Property
End Class
