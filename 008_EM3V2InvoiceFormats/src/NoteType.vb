' Describes a note as lists of coded and free-text content plus one subject code. It reuses
' CodeType, so each code carries its own list attributes.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class NoteType

  ''' <summary>
  ''' Both arrays flatten into repeated ContentCode or Content elements with no wrapper, so a note
  ''' with two codes writes two ContentCode siblings.
  ''' </summary>
  Private contentCodeField() As CodeType

  Private contentField() As TextType

  Private subjectCodeField As CodeType

  ''' <remarks/>
  <XmlElement("ContentCode")> _
  Public Property ContentCode() As CodeType()
    Get
      Return Me.contentCodeField
    End Get
    Set
      Me.contentCodeField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("Content")> _
  Public Property Content() As TextType()
    Get
      Return Me.contentField
    End Get
    Set
      Me.contentField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property SubjectCode() As CodeType
    Get
      Return Me.subjectCodeField
    End Get
    Set
      Me.subjectCodeField = Value
    End Set
  End Property
End Class
