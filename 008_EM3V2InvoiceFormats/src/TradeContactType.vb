' Describes a contact by person and department names and by communication entries. Every channel
' uses the same UniversalCommunicationType, so the channel follows from which property holds an
' entry.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

<DebuggerStepThrough(), GeneratedCodeAttribute("xsd", "4.0.30319.33440"), Serializable(), DesignerCategoryAttribute("code"), XmlType(Namespace:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")> _
Public Class TradeContactType

  ''' <summary>
  ''' These are single TextType values, left out of the XML while they are Nothing.
  ''' </summary>
  Private personNameField As TextType

  Private departmentNameField As TextType

  ''' <summary>
  ''' Telephone and fax numbers may repeat, each becoming its own TelephoneUniversalCommunication or
  ''' FaxUniversalCommunication element.
  ''' </summary>
  Private telephoneUniversalCommunicationField() As UniversalCommunicationType

  Private faxUniversalCommunicationField() As UniversalCommunicationType

  ''' <summary>
  ''' Unlike telephone and fax, e-mail is a single entry, so this class has no place for a second
  ''' address.
  ''' </summary>
  Private emailURIUniversalCommunicationField As UniversalCommunicationType

  ''' <remarks/>
  Public Property PersonName() As TextType
    Get
      Return Me.personNameField
    End Get
    Set
      Me.personNameField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property DepartmentName() As TextType
    Get
      Return Me.departmentNameField
    End Get
    Set
      Me.departmentNameField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("TelephoneUniversalCommunication")> _
  Public Property TelephoneUniversalCommunication() As UniversalCommunicationType()
    Get
      Return Me.telephoneUniversalCommunicationField
    End Get
    Set
      Me.telephoneUniversalCommunicationField = Value
    End Set
  End Property

  ''' <remarks/>
  <XmlElement("FaxUniversalCommunication")> _
  Public Property FaxUniversalCommunication() As UniversalCommunicationType()
    Get
      Return Me.faxUniversalCommunicationField
    End Get
    Set
      Me.faxUniversalCommunicationField = Value
    End Set
  End Property

  ''' <remarks/>
  Public Property EmailURIUniversalCommunication() As UniversalCommunicationType
    Get
      Return Me.emailURIUniversalCommunicationField
    End Get
    Set
      Me.emailURIUniversalCommunicationField = Value
    End Set
  End Property
End Class
