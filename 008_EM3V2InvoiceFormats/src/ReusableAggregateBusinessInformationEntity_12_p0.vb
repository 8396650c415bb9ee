' Declares XML-serializable data holders for payment terms, penalty and discount terms, settlement
' totals, a trade transaction and an exchanged document header, all bound to one UN/CEFACT
' namespace. Each class only stores values: every property reads or writes its backing field with
' no checks, defaults or computed results. Data is connected by nesting. TradePaymentTermsType
' holds arrays of penalty and discount terms, and SupplyChainTradeTransactionType holds agreement,
' delivery, settlement and line item objects, so an XmlSerializer walks the object graph from the
' outer object inward. Array properties map to repeated sibling elements, and a field left Nothing
' produces no element on output.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization


''' <summary>
''' The XmlType namespace qualifies this type and, by default, the child elements written for its
''' properties, so changing it changes every element name a reader must match. DebuggerStepThrough
''' makes the debugger skip over these accessors, and Serializable lets runtime serializers include
''' the private fields.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradePaymentTermsType
    
    ''' <summary>
    ''' Starts as Nothing. When reading, each Description element found becomes one entry of this
    ''' array, in document order.
    ''' </summary>
    Private descriptionField() As TextType
    
    ''' <summary>
    ''' Single-valued, so at most one element is written. Its name comes from the property name
    ''' DueDateDateTime because no XmlElement attribute renames it.
    ''' </summary>
    Private dueDateDateTimeField As DateTimeType
    
    Private partialPaymentAmountField() As AmountType
    
    Private applicableTradePaymentPenaltyTermsField() As TradePaymentPenaltyTermsType
    
    Private applicableTradePaymentDiscountTermsField() As TradePaymentDiscountTermsType
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Description")>  _
    Public Property Description() As TextType()
        Get
            Return Me.descriptionField
        End Get
        Set
            ' Stores the caller's array reference itself rather than a copy, so later edits to
            ' that array's entries are visible here and in the next serialization.
            Me.descriptionField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DueDateDateTime() As DateTimeType
        Get
            Return Me.dueDateDateTimeField
        End Get
        Set
            Me.dueDateDateTimeField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PartialPaymentAmount")>  _
    Public Property PartialPaymentAmount() As AmountType()
        Get
            ' Without the XmlElement attribute, this array would be written as one wrapper element
            ' holding item elements. With it, each entry becomes its own PartialPaymentAmount
            ' element directly under this type.
            Return Me.partialPaymentAmountField
        End Get
        Set
            Me.partialPaymentAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ApplicableTradePaymentPenaltyTerms")>  _
    Public Property ApplicableTradePaymentPenaltyTerms() As TradePaymentPenaltyTermsType()
        Get
            ' Nothing and an empty array both write no elements. After reading a document that has
            ' none, the property stays Nothing rather than an empty array, so callers must check
            ' for Nothing before indexing or taking Length.
            Return Me.applicableTradePaymentPenaltyTermsField
        End Get
        Set
            Me.applicableTradePaymentPenaltyTermsField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ApplicableTradePaymentDiscountTerms")>  _
    Public Property ApplicableTradePaymentDiscountTerms() As TradePaymentDiscountTermsType()
        Get
            Return Me.applicableTradePaymentDiscountTermsField
        End Get
        Set
            ' Replacing the array drops all previous discount terms at once; there is no method
            ' here for appending a single entry.
            Me.applicableTradePaymentDiscountTermsField = Value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradePaymentPenaltyTermsType
    
    ''' <summary>
    ''' The class computes nothing. ActualPenaltyAmount is never derived here from BasisAmount,
    ''' CalculationPercent or the basis date and period, so keeping them consistent is up to whoever
    ''' fills the object.
    ''' </summary>
    Private basisDateTimeField As DateTimeType
    
    Private basisPeriodMeasureField As MeasureType
    
    Private basisAmountField() As AmountType
    
    Private calculationPercentField As PercentType
    
    ''' <summary>
    ''' Like BasisAmount, this is an array, so a document may carry several ActualPenaltyAmount
    ''' elements, or none.
    ''' </summary>
    Private actualPenaltyAmountField() As AmountType
    
    '''<remarks/>
    Public Property BasisDateTime() As DateTimeType
        Get
            Return Me.basisDateTimeField
        End Get
        Set
            Me.basisDateTimeField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property BasisPeriodMeasure() As MeasureType
        Get
            Return Me.basisPeriodMeasureField
        End Get
        Set
            Me.basisPeriodMeasureField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BasisAmount")>  _
    Public Property BasisAmount() As AmountType()
        Get
            Return Me.basisAmountField
        End Get
        Set
            Me.basisAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CalculationPercent() As PercentType
        Get
            Return Me.calculationPercentField
        End Get
        Set
            Me.calculationPercentField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ActualPenaltyAmount")>  _
    Public Property ActualPenaltyAmount() As AmountType()
        Get
            ' Returns the stored reference, so changing an entry of the returned array changes
            ' this object's state.
            Return Me.actualPenaltyAmountField
        End Get
        Set
            Me.actualPenaltyAmountField = Value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradePaymentDiscountTermsType
    
    ''' <summary>
    ''' Has the same five-member shape as TradePaymentPenaltyTermsType, except that the last element
    ''' is ActualDiscountAmount. The two classes share no base type, so a change to one is not
    ''' reflected in the other.
    ''' </summary>
    Private basisDateTimeField As DateTimeType
    
    Private basisPeriodMeasureField As MeasureType
    
    Private basisAmountField() As AmountType
    
    Private calculationPercentField As PercentType
    
    ''' <summary>
    ''' Not calculated from CalculationPercent and BasisAmount; it holds whatever value was assigned
    ''' or read.
    ''' </summary>
    Private actualDiscountAmountField() As AmountType
    
    '''<remarks/>
    Public Property BasisDateTime() As DateTimeType
        Get
            Return Me.basisDateTimeField
        End Get
        Set
            Me.basisDateTimeField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property BasisPeriodMeasure() As MeasureType
        Get
            Return Me.basisPeriodMeasureField
        End Get
        Set
            Me.basisPeriodMeasureField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BasisAmount")>  _
    Public Property BasisAmount() As AmountType()
        Get
            Return Me.basisAmountField
        End Get
        Set
            Me.basisAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CalculationPercent() As PercentType
        Get
            Return Me.calculationPercentField
        End Get
        Set
            Me.calculationPercentField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ActualDiscountAmount")>  _
    Public Property ActualDiscountAmount() As AmountType()
        Get
            Return Me.actualDiscountAmountField
        End Get
        Set
            ' Assigning Nothing removes every ActualDiscountAmount element from the next
            ' serialized output.
            Me.actualDiscountAmountField = Value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class TradeSettlementMonetarySummationType
    
    ''' <summary>
    ''' None of these totals is derived from the others. Each is stored as supplied, so
    ''' GrandTotalAmount or DuePayableAmount agree with the line, charge, allowance and tax figures
    ''' only if the caller sets them that way.
    ''' </summary>
    Private lineTotalAmountField() As AmountType
    
    Private chargeTotalAmountField() As AmountType
    
    Private allowanceTotalAmountField() As AmountType
    
    Private taxBasisTotalAmountField() As AmountType
    
    Private taxTotalAmountField() As AmountType
    
    Private grandTotalAmountField() As AmountType
    
    Private totalPrepaidAmountField() As AmountType
    
    Private totalAllowanceChargeAmountField() As AmountType
    
    ''' <summary>
    ''' The serializer writes these totals in the order the properties are declared, so moving a
    ''' property reorders the elements in the XML a reader receives.
    ''' </summary>
    Private duePayableAmountField() As AmountType
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("LineTotalAmount")>  _
    Public Property LineTotalAmount() As AmountType()
        Get
            Return Me.lineTotalAmountField
        End Get
        Set
            Me.lineTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ChargeTotalAmount")>  _
    Public Property ChargeTotalAmount() As AmountType()
        Get
            ' Each total is an array, so one total may appear as several AmountType elements, and
            ' a reader must not assume exactly one.
            Return Me.chargeTotalAmountField
        End Get
        Set
            Me.chargeTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("AllowanceTotalAmount")>  _
    Public Property AllowanceTotalAmount() As AmountType()
        Get
            Return Me.allowanceTotalAmountField
        End Get
        Set
            Me.allowanceTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("TaxBasisTotalAmount")>  _
    Public Property TaxBasisTotalAmount() As AmountType()
        Get
            Return Me.taxBasisTotalAmountField
        End Get
        Set
            Me.taxBasisTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("TaxTotalAmount")>  _
    Public Property TaxTotalAmount() As AmountType()
        Get
            Return Me.taxTotalAmountField
        End Get
        Set
            Me.taxTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("GrandTotalAmount")>  _
    Public Property GrandTotalAmount() As AmountType()
        Get
            Return Me.grandTotalAmountField
        End Get
        Set
            Me.grandTotalAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("TotalPrepaidAmount")>  _
    Public Property TotalPrepaidAmount() As AmountType()
        Get
            Return Me.totalPrepaidAmountField
        End Get
        Set
            Me.totalPrepaidAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("TotalAllowanceChargeAmount")>  _
    Public Property TotalAllowanceChargeAmount() As AmountType()
        Get
            Return Me.totalAllowanceChargeAmountField
        End Get
        Set
            Me.totalAllowanceChargeAmountField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("DuePayableAmount")>  _
    Public Property DuePayableAmount() As AmountType()
        Get
            Return Me.duePayableAmountField
        End Get
        Set
            ' As with every setter here, the value is not validated; Nothing or an empty array is
            ' accepted and simply leaves the element out.
            Me.duePayableAmountField = Value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class SupplyChainTradeTransactionType
    
    ''' <summary>
    ''' Agreement and line items are arrays written as repeated elements. Delivery and settlement
    ''' are single objects, written once or omitted when Nothing.
    ''' </summary>
    Private applicableSupplyChainTradeAgreementField() As SupplyChainTradeAgreementType
    
    ''' <summary>
    ''' Holds a reference to a nested object; the serializer writes that object's own members inside
    ''' an ApplicableSupplyChainTradeDelivery element.
    ''' </summary>
    Private applicableSupplyChainTradeDeliveryField As SupplyChainTradeDeliveryType
    
    ''' <summary>
    ''' The settlement object is shared by reference. Modifying it after assignment affects this
    ''' transaction, and any other transaction that holds the same instance.
    ''' </summary>
    Private applicableSupplyChainTradeSettlementField As SupplyChainTradeSettlementType
    
    Private includedSupplyChainTradeLineItemField() As SupplyChainTradeLineItemType
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ApplicableSupplyChainTradeAgreement")>  _
    Public Property ApplicableSupplyChainTradeAgreement() As SupplyChainTradeAgreementType()
        Get
            Return Me.applicableSupplyChainTradeAgreementField
        End Get
        Set
            Me.applicableSupplyChainTradeAgreementField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ApplicableSupplyChainTradeDelivery() As SupplyChainTradeDeliveryType
        Get
            Return Me.applicableSupplyChainTradeDeliveryField
        End Get
        Set
            Me.applicableSupplyChainTradeDeliveryField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ApplicableSupplyChainTradeSettlement() As SupplyChainTradeSettlementType
        Get
            Return Me.applicableSupplyChainTradeSettlementField
        End Get
        Set
            Me.applicableSupplyChainTradeSettlementField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("IncludedSupplyChainTradeLineItem")>  _
    Public Property IncludedSupplyChainTradeLineItem() As SupplyChainTradeLineItemType()
        Get
            Return Me.includedSupplyChainTradeLineItemField
        End Get
        Set
            ' Line items are kept in array order, and the serializer writes them in that order.
            Me.includedSupplyChainTradeLineItemField = Value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12")>  _
Public Class ExchangedDocumentType
    
    ''' <summary>
    ''' ID, TypeCode, IssueDateTime, CopyIndicator and EffectiveSpecifiedPeriod are single elements,
    ''' while Name, LanguageID and IncludedNote may repeat.
    ''' </summary>
    Private idField As IDType
    
    Private nameField() As TextType
    
    Private typeCodeField As DocumentCodeType
    
    Private issueDateTimeField As DateTimeType
    
    ''' <summary>
    ''' Leaving this Nothing omits the CopyIndicator element entirely. A reader then cannot
    ''' distinguish that case from a document that never carried one.
    ''' </summary>
    Private copyIndicatorField As IndicatorType
    
    ''' <summary>
    ''' Several LanguageID elements may be present; the array keeps them in the order in which they
    ''' were read or assigned.
    ''' </summary>
    Private languageIDField() As IDType
    
    ''' <summary>
    ''' Each IncludedNote entry is written as a separate element, and notes are not merged or
    ''' deduplicated.
    ''' </summary>
    Private includedNoteField() As NoteType
    
    Private effectiveSpecifiedPeriodField As SpecifiedPeriodType
    
    '''<remarks/>
    Public Property ID() As IDType
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Name")>  _
    Public Property Name() As TextType()
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TypeCode() As DocumentCodeType
        Get
            Return Me.typeCodeField
        End Get
        Set
            Me.typeCodeField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IssueDateTime() As DateTimeType
        Get
            Return Me.issueDateTimeField
        End Get
        Set
            Me.issueDateTimeField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CopyIndicator() As IndicatorType
        Get
            Return Me.copyIndicatorField
        End Get
        Set
            Me.copyIndicatorField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("LanguageID")>  _
    Public Property LanguageID() As IDType()
        Get
            Return Me.languageIDField
        End Get
        Set
            Me.languageIDField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("IncludedNote")>  _
    Public Property IncludedNote() As NoteType()
        Get
            Return Me.includedNoteField
        End Get
        Set
            Me.includedNoteField = Value
        End Set
    End Property
    
    '''<remarks/>
    Public Property EffectiveSpecifiedPeriod() As SpecifiedPeriodType
        Get
            Return Me.effectiveSpecifiedPeriodField
        End Get
        Set
            ' This is the last element written for this type, since EffectiveSpecifiedPeriod is
            ' declared last among its properties.
            Me.effectiveSpecifiedPeriodField = Value
        End Set
    End Property
End Class
