Option Strict Off
Option Explicit On

'
' The openTRANS invoice classes that invoice.vb refers to but does not hold, in the same form.
'

Namespace OpenTransXml

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADER
    
    Private iNVOICE_INFOField As INVOICEINVOICE_HEADERINVOICE_INFO
    
    '''<remarks/>
    Public Property INVOICE_INFO() As INVOICEINVOICE_HEADERINVOICE_INFO
        Get
            Return Me.iNVOICE_INFOField
        End Get
        Set
            Me.iNVOICE_INFOField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_ISSUER_IDREF
    
    Private typeField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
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
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_RECIPIENT_IDREF
    
    Private typeField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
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
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.bmecat.org/bmecat/2005"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005", IsNullable:=false)>  _
Public Class PARTY_ID
    
    Private typeField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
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
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.bmecat.org/bmecat/2005"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005", IsNullable:=false)>  _
Public Class PHONE
    
    Private typeField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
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
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMORDER_REFERENCE
    
    Private oRDER_IDField As String
    
    '''<remarks/>
    Public Property ORDER_ID() As String
        Get
            Return Me.oRDER_IDField
        End Get
        Set
            Me.oRDER_IDField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMDELIVERY_REFERENCE
    
    Private dELIVERYNOTE_IDField As String
    
    Private dELIVERY_DATEField As INVOICEINVOICE_ITEMDELIVERY_REFERENCEDELIVERY_DATE
    
    '''<remarks/>
    Public Property DELIVERYNOTE_ID() As String
        Get
            Return Me.dELIVERYNOTE_IDField
        End Get
        Set
            Me.dELIVERYNOTE_IDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DELIVERY_DATE() As INVOICEINVOICE_ITEMDELIVERY_REFERENCEDELIVERY_DATE
        Get
            Return Me.dELIVERY_DATEField
        End Get
        Set
            Me.dELIVERY_DATEField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMPRODUCT_PRICE_FIX
    
    Private pRICE_AMOUNTField As Decimal
    
    Private tAX_DETAILS_FIXField As INVOICEINVOICE_ITEMPRODUCT_PRICE_FIXTAX_DETAILS_FIX
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property PRICE_AMOUNT() As Decimal
        Get
            Return Me.pRICE_AMOUNTField
        End Get
        Set
            Me.pRICE_AMOUNTField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TAX_DETAILS_FIX() As INVOICEINVOICE_ITEMPRODUCT_PRICE_FIXTAX_DETAILS_FIX
        Get
            Return Me.tAX_DETAILS_FIXField
        End Get
        Set
            Me.tAX_DETAILS_FIXField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMPRODUCT_PRICE_FIXTAX_DETAILS_FIX
    
    Private tAX_CATEGORYField As String
    
    Private tAX_TYPEField As String
    
    Private tAXField As Decimal
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX_CATEGORY() As String
        Get
            Return Me.tAX_CATEGORYField
        End Get
        Set
            Me.tAX_CATEGORYField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX_TYPE() As String
        Get
            Return Me.tAX_TYPEField
        End Get
        Set
            Me.tAX_TYPEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX() As Decimal
        Get
            Return Me.tAXField
        End Get
        Set
            Me.tAXField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_SUMMARYTOTAL_TAX
    
    Private tAX_DETAILS_FIXField As INVOICEINVOICE_SUMMARYTOTAL_TAXTAX_DETAILS_FIX
    
    '''<remarks/>
    Public Property TAX_DETAILS_FIX() As INVOICEINVOICE_SUMMARYTOTAL_TAXTAX_DETAILS_FIX
        Get
            Return Me.tAX_DETAILS_FIXField
        End Get
        Set
            Me.tAX_DETAILS_FIXField = value
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_SUMMARYTOTAL_TAXTAX_DETAILS_FIX
    
    Private tAX_CATEGORYField As String
    
    Private tAX_TYPEField As String
    
    Private tAXField As Decimal
    
    Private tAX_AMOUNTField As Decimal
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX_CATEGORY() As String
        Get
            Return Me.tAX_CATEGORYField
        End Get
        Set
            Me.tAX_CATEGORYField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX_TYPE() As String
        Get
            Return Me.tAX_TYPEField
        End Get
        Set
            Me.tAX_TYPEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property TAX() As Decimal
        Get
            Return Me.tAXField
        End Get
        Set
            Me.tAXField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TAX_AMOUNT() As Decimal
        Get
            Return Me.tAX_AMOUNTField
        End Get
        Set
            Me.tAX_AMOUNTField = value
        End Set
    End Property
    
End Class

End Namespace
