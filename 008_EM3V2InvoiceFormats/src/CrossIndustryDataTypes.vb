Option Strict Off
Option Explicit On

'
' The data types of the ZUGFeRD 1.0 schema (CrossIndustryDocument invoice 1p0) that the classes of
' the other CrossIndustry/Trade/SupplyChain files refer to, in the form xsd.exe writes them: the
' unqualified (udt:15) and qualified (qdt:12) data types and the remaining ram:12 entities.
'

''' <summary>
''' An amount: the number is the element's text, the currency its currencyID attribute.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class AmountType
    
    Private currencyIDField As String
    
    Private valueField As Decimal
    
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="token")>  _
    Public Property currencyID() As String
        Get
            Return Me.currencyIDField
        End Get
        Set
            Me.currencyIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class TextType
    
    Private languageIDField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="token")>  _
    Public Property languageID() As String
        Get
            Return Me.languageIDField
        End Get
        Set
            Me.languageIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class QuantityType
    
    Private unitCodeField As String
    
    Private valueField As Decimal
    
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="token")>  _
    Public Property unitCode() As String
        Get
            Return Me.unitCodeField
        End Get
        Set
            Me.unitCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class MeasureType
    
    Private unitCodeField As String
    
    Private valueField As Decimal
    
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="token")>  _
    Public Property unitCode() As String
        Get
            Return Me.unitCodeField
        End Get
        Set
            Me.unitCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class PercentType
    
    Private valueField As Decimal
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class NumericType
    
    Private valueField As Decimal
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

''' <summary>
''' A date: the one choice DateTimeString, e.g. <udt:DateTimeString format="102">20240131</udt:DateTimeString>.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class DateTimeType
    
    Private itemField As DateTimeTypeDateTimeString
    
    <System.Xml.Serialization.XmlElementAttribute("DateTimeString")>  _
    Public Property Item() As DateTimeTypeDateTimeString
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class DateTimeTypeDateTimeString
    
    Private formatField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property format() As String
        Get
            Return Me.formatField
        End Get
        Set
            Me.formatField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

''' <summary>
''' A flag: the one choice Indicator (true/false).
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15")>  _
Public Class IndicatorType
    
    Private itemField As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute("Indicator")>  _
    Public Property Item() As Boolean
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class CountryIDType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class DocumentCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class ReferenceCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class TaxTypeCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class TaxCategoryCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class PaymentMeansCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:QualifiedDataType:12")>  _
Public Class AllowanceChargeReasonCodeType
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlTextAttribute(DataType:="token")>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class UniversalCommunicationType
    
    Private uRIIDField As IDType
    
    Private completeNumberField As TextType
    
    '''<remarks/>
    Public Property URIID() As IDType
        Get
            Return Me.uRIIDField
        End Get
        Set
            Me.uRIIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CompleteNumber() As TextType
        Get
            Return Me.completeNumberField
        End Get
        Set
            Me.completeNumberField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class SpecifiedPeriodType
    
    Private startDateTimeField As DateTimeType
    
    Private endDateTimeField As DateTimeType
    
    Private completeDateTimeField As DateTimeType
    
    '''<remarks/>
    Public Property StartDateTime() As DateTimeType
        Get
            Return Me.startDateTimeField
        End Get
        Set
            Me.startDateTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property EndDateTime() As DateTimeType
        Get
            Return Me.endDateTimeField
        End Get
        Set
            Me.endDateTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CompleteDateTime() As DateTimeType
        Get
            Return Me.completeDateTimeField
        End Get
        Set
            Me.completeDateTimeField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class DocumentContextParameterType
    
    Private idField As IDType
    
    '''<remarks/>
    Public Property ID() As IDType
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class DocumentLineDocumentType
    
    Private lineIDField As IDType
    
    Private includedNoteField() As NoteType
    
    '''<remarks/>
    Public Property LineID() As IDType
        Get
            Return Me.lineIDField
        End Get
        Set
            Me.lineIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("IncludedNote")>  _
    Public Property IncludedNote() As NoteType()
        Get
            Return Me.includedNoteField
        End Get
        Set
            Me.includedNoteField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TaxRegistrationType
    
    Private idField As IDType
    
    '''<remarks/>
    Public Property ID() As IDType
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradeAccountingAccountType
    
    Private idField As IDType
    
    '''<remarks/>
    Public Property ID() As IDType
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradeDeliveryTermsType
    
    Private deliveryTypeCodeField As CodeType
    
    '''<remarks/>
    Public Property DeliveryTypeCode() As CodeType
        Get
            Return Me.deliveryTypeCodeField
        End Get
        Set
            Me.deliveryTypeCodeField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class ProductCharacteristicType
    
    Private typeCodeField As CodeType
    
    Private descriptionField() As TextType
    
    Private valueMeasureField As MeasureType
    
    Private valueField() As TextType
    
    '''<remarks/>
    Public Property TypeCode() As CodeType
        Get
            Return Me.typeCodeField
        End Get
        Set
            Me.typeCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Description")>  _
    Public Property Description() As TextType()
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValueMeasure() As MeasureType
        Get
            Return Me.valueMeasureField
        End Get
        Set
            Me.valueMeasureField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Value")>  _
    Public Property Value() As TextType()
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class ProductClassificationType
    
    Private classCodeField As CodeType
    
    Private classNameField() As TextType
    
    '''<remarks/>
    Public Property ClassCode() As CodeType
        Get
            Return Me.classCodeField
        End Get
        Set
            Me.classCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("ClassName")>  _
    Public Property ClassName() As TextType()
        Get
            Return Me.classNameField
        End Get
        Set
            Me.classNameField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class LogisticsServiceChargeType
    
    Private descriptionField() As TextType
    
    Private appliedAmountField() As AmountType
    
    Private appliedTradeTaxField() As TradeTaxType
    
    <System.Xml.Serialization.XmlElementAttribute("Description")>  _
    Public Property Description() As TextType()
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("AppliedAmount")>  _
    Public Property AppliedAmount() As AmountType()
        Get
            Return Me.appliedAmountField
        End Get
        Set
            Me.appliedAmountField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("AppliedTradeTax")>  _
    Public Property AppliedTradeTax() As TradeTaxType()
        Get
            Return Me.appliedTradeTaxField
        End Get
        Set
            Me.appliedTradeTaxField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class LogisticsTransportMovementType
    
    Private modeCodeField As CodeType
    
    '''<remarks/>
    Public Property ModeCode() As CodeType
        Get
            Return Me.modeCodeField
        End Get
        Set
            Me.modeCodeField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class CreditorFinancialAccountType
    
    Private iBANIDField As IDType
    
    Private accountNameField As TextType
    
    Private proprietaryIDField As IDType
    
    '''<remarks/>
    Public Property IBANID() As IDType
        Get
            Return Me.iBANIDField
        End Get
        Set
            Me.iBANIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AccountName() As TextType
        Get
            Return Me.accountNameField
        End Get
        Set
            Me.accountNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ProprietaryID() As IDType
        Get
            Return Me.proprietaryIDField
        End Get
        Set
            Me.proprietaryIDField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class DebtorFinancialAccountType
    
    Private iBANIDField As IDType
    
    Private proprietaryIDField As IDType
    
    '''<remarks/>
    Public Property IBANID() As IDType
        Get
            Return Me.iBANIDField
        End Get
        Set
            Me.iBANIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ProprietaryID() As IDType
        Get
            Return Me.proprietaryIDField
        End Get
        Set
            Me.proprietaryIDField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class CreditorFinancialInstitutionType
    
    Private bICIDField As IDType
    
    Private germanBankleitzahlIDField As IDType
    
    Private nameField As TextType
    
    '''<remarks/>
    Public Property BICID() As IDType
        Get
            Return Me.bICIDField
        End Get
        Set
            Me.bICIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property GermanBankleitzahlID() As IDType
        Get
            Return Me.germanBankleitzahlIDField
        End Get
        Set
            Me.germanBankleitzahlIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Name() As TextType
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class DebtorFinancialInstitutionType
    
    Private bICIDField As IDType
    
    Private germanBankleitzahlIDField As IDType
    
    Private nameField As TextType
    
    '''<remarks/>
    Public Property BICID() As IDType
        Get
            Return Me.bICIDField
        End Get
        Set
            Me.bICIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property GermanBankleitzahlID() As IDType
        Get
            Return Me.germanBankleitzahlIDField
        End Get
        Set
            Me.germanBankleitzahlIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Name() As TextType
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
End Class

