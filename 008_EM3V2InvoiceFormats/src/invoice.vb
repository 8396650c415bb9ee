' Maps an XML invoice document onto a tree of plain classes that XmlSerializer can read into
' objects and write back out. INVOICE is the root and holds a header, an array of line items and a
' summary, and these hold nested classes down to addresses, product identifiers and delivery
' periods. Each class is only private fields behind get/set properties, so no logic runs and no
' state is shared between them. All behavior comes from the serialization attributes, which set
' element names, namespaces, whether a value is an attribute or an element, and how dates are
' formatted. With Option Strict Off, narrowing assignments into the Byte and Date properties
' compile and are checked only at run time.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace OpenTransXml
''' <summary>
''' XmlRoot lets a serializer built for INVOICE read and write it as the document element in the
''' invoice namespace. Properties without their own namespace attribute inherit that namespace for
''' their child elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.opentrans.org/XMLSchema/2.0", IsNullable:=false)>  _
Public Class INVOICE
    
    ''' <summary>
    ''' When this is Nothing, the serializer leaves the INVOICE_HEADER element out of the output
    ''' instead of writing an empty element.
    ''' </summary>
    Private iNVOICE_HEADERField As INVOICEINVOICE_HEADER
    
    Private iNVOICE_ITEM_LISTField() As INVOICEINVOICE_ITEM
    
    Private iNVOICE_SUMMARYField As INVOICEINVOICE_SUMMARY
    
    Private versionField As Decimal
    
    Public Property INVOICE_HEADER() As INVOICEINVOICE_HEADER
        Get
            Return Me.iNVOICE_HEADERField
        End Get
        Set
            Me.iNVOICE_HEADERField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Each array entry becomes an INVOICE_ITEM child inside one INVOICE_ITEM_LIST wrapper. A
    ''' Nothing array leaves out the wrapper, while a zero-length array writes an empty wrapper.
    ''' Because IsNullable is false, Nothing entries in the array are skipped rather than written as
    ''' nil elements. On reading, a new array is built that is sized to the items found.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("INVOICE_ITEM", IsNullable:=false)>  _
    Public Property INVOICE_ITEM_LIST() As INVOICEINVOICE_ITEM()
        Get
            Return Me.iNVOICE_ITEM_LISTField
        End Get
        Set
            Me.iNVOICE_ITEM_LISTField = value
        End Set
    End Property
    
    Public Property INVOICE_SUMMARY() As INVOICEINVOICE_SUMMARY
        Get
            Return Me.iNVOICE_SUMMARYField
        End Get
        Set
            Me.iNVOICE_SUMMARYField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written as an attribute of the root element. Because Decimal is a value type and has no
    ''' matching Specified flag, it is always emitted, so an untouched instance writes version="0".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property version() As Decimal
        Get
            Return Me.versionField
        End Get
        Set
            Me.versionField = value
        End Set
    End Property
End Class

''' <summary>
''' Identity block of the header, holding the invoice number, date, type, delivery period, issuer
''' and recipient references, parties and currency.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFO
    
    ''' <summary>
    ''' Free text with no format check; when Nothing, the INVOICE_ID element is omitted.
    ''' </summary>
    Private iNVOICE_IDField As String
    
    Private iNVOICE_DATEField As Date
    
    Private iNVOICE_TYPEField As String
    
    Private dELIVERY_DATEField As INVOICEINVOICE_HEADERINVOICE_INFODELIVERY_DATE
    
    Private iNVOICE_ISSUER_IDREFField As INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_ISSUER_IDREF
    
    Private iNVOICE_RECIPIENT_IDREFField As INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_RECIPIENT_IDREF
    
    Private pARTIESField() As INVOICEINVOICE_HEADERINVOICE_INFOPARTY
    
    Private cURRENCYField As String
    
    Public Property INVOICE_ID() As String
        Get
            Return Me.iNVOICE_IDField
        End Get
        Set
            Me.iNVOICE_IDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType "date" makes the serializer write only the calendar part as yyyy-MM-dd and drop the
    ''' time, so a value of 14:30 on a given day is read back as midnight of that day. An unset
    ''' value is Date.MinValue and is still written, as 0001-01-01.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property INVOICE_DATE() As Date
        Get
            Return Me.iNVOICE_DATEField
        End Get
        Set
            Me.iNVOICE_DATEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Stored as whatever string the caller supplies; nothing here limits it to a set of codes.
    ''' </summary>
    Public Property INVOICE_TYPE() As String
        Get
            Return Me.iNVOICE_TYPEField
        End Get
        Set
            Me.iNVOICE_TYPEField = value
        End Set
    End Property
    
    Public Property DELIVERY_DATE() As INVOICEINVOICE_HEADERINVOICE_INFODELIVERY_DATE
        Get
            Return Me.dELIVERY_DATEField
        End Get
        Set
            Me.dELIVERY_DATEField = value
        End Set
    End Property
    
    Public Property INVOICE_ISSUER_IDREF() As INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_ISSUER_IDREF
        Get
            Return Me.iNVOICE_ISSUER_IDREFField
        End Get
        Set
            Me.iNVOICE_ISSUER_IDREFField = value
        End Set
    End Property
    
    Public Property INVOICE_RECIPIENT_IDREF() As INVOICEINVOICE_HEADERINVOICE_INFOINVOICE_RECIPIENT_IDREF
        Get
            Return Me.iNVOICE_RECIPIENT_IDREFField
        End Get
        Set
            Me.iNVOICE_RECIPIENT_IDREFField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same wrapper rules as the item list: each entry becomes a PARTY element under PARTIES, a
    ''' Nothing array omits PARTIES, and Nothing entries are skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("PARTY", IsNullable:=false)>  _
    Public Property PARTIES() As INVOICEINVOICE_HEADERINVOICE_INFOPARTY()
        Get
            Return Me.pARTIESField
        End Get
        Set
            Me.pARTIESField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written in the bmecat namespace even though the surrounding element is in the invoice
    ''' namespace. A reader expecting another namespace treats the element as unknown and skips it
    ''' without error, leaving the property Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property CURRENCY() As String
        Get
            Return Me.cURRENCYField
        End Get
        Set
            Me.cURRENCYField = value
        End Set
    End Property
End Class

''' <summary>
''' Delivery period for the whole invoice. Both dates are value types, so both are always written,
''' and nothing here checks that the start date comes on or before the end date.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFODELIVERY_DATE
    
    Private dELIVERY_START_DATEField As Date
    
    Private dELIVERY_END_DATEField As Date
    
    Private typeField As String
    
    ''' <summary>
    ''' Time of day is dropped on output, as with INVOICE_DATE.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DELIVERY_START_DATE() As Date
        Get
            Return Me.dELIVERY_START_DATEField
        End Get
        Set
            Me.dELIVERY_START_DATEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DELIVERY_END_DATE() As Date
        Get
            Return Me.dELIVERY_END_DATEField
        End Get
        Set
            Me.dELIVERY_END_DATEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Becomes an attribute on the DELIVERY_DATE element rather than a child element; when Nothing,
    ''' the attribute is left out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

''' <summary>
''' Ties one party identifier, a role string and an address together; a party's role comes only from
''' PARTY_ROLE, not from its position in the array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFOPARTY
    
    Private pARTY_IDField As PARTY_ID
    
    Private pARTY_ROLEField As String
    
    Private aDDRESSField As INVOICEINVOICE_HEADERINVOICE_INFOPARTYADDRESS
    
    ''' <summary>
    ''' Element-level namespace overrides the class's invoice namespace, so PARTY_ID is read and
    ''' written in the bmecat namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property PARTY_ID() As PARTY_ID
        Get
            Return Me.pARTY_IDField
        End Get
        Set
            Me.pARTY_IDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Free text; no check here stops two parties from having the same role.
    ''' </summary>
    Public Property PARTY_ROLE() As String
        Get
            Return Me.pARTY_ROLEField
        End Get
        Set
            Me.pARTY_ROLEField = value
        End Set
    End Property
    
    Public Property ADDRESS() As INVOICEINVOICE_HEADERINVOICE_INFOPARTYADDRESS
        Get
            Return Me.aDDRESSField
        End Get
        Set
            Me.aDDRESSField = value
        End Set
    End Property
End Class

''' <summary>
''' Postal and contact data for one party. The ADDRESS element itself stays in the invoice
''' namespace, while every child element listed here is in the bmecat namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_HEADERINVOICE_INFOPARTYADDRESS
    
    ''' <summary>
    ''' All address parts are strings, so a ZIP such as 01234 keeps its leading zero instead of
    ''' becoming 1234.
    ''' </summary>
    Private nAMEField As String
    
    Private sTREETField As String
    
    Private zIPField As String
    
    Private cITYField As String
    
    Private cOUNTRYField As String
    
    Private vAT_IDField As String
    
    Private pHONEField As PHONE
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property NAME() As String
        Get
            Return Me.nAMEField
        End Get
        Set
            Me.nAMEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property STREET() As String
        Get
            Return Me.sTREETField
        End Get
        Set
            Me.sTREETField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property ZIP() As String
        Get
            Return Me.zIPField
        End Get
        Set
            Me.zIPField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property CITY() As String
        Get
            Return Me.cITYField
        End Get
        Set
            Me.cITYField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property COUNTRY() As String
        Get
            Return Me.cOUNTRYField
        End Get
        Set
            Me.cOUNTRYField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property VAT_ID() As String
        Get
            Return Me.vAT_IDField
        End Get
        Set
            Me.vAT_IDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nested object in the bmecat namespace; omitted entirely when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property PHONE() As PHONE
        Get
            Return Me.pHONEField
        End Get
        Set
            Me.pHONEField = value
        End Set
    End Property
End Class

''' <summary>
''' One invoice line, combining identifier, product, quantity, unit, price, line amount, references
''' and extension values. Instances are independent of one another, and nothing links an item to the
''' summary totals.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEM
    
    ''' <summary>
    ''' Byte holds only 0 to 255. An XML value such as 256 or -1 makes Deserialize throw, and an
    ''' Integer above 255 assigned from code raises an overflow at run time.
    ''' </summary>
    Private lINE_ITEM_IDField As Byte
    
    Private pRODUCT_IDField As INVOICEINVOICE_ITEMPRODUCT_ID
    
    ''' <summary>
    ''' Decimal keeps fractional quantities such as 2.5 exactly, without binary rounding.
    ''' </summary>
    Private qUANTITYField As Decimal
    
    Private oRDER_UNITField As String
    
    Private pRODUCT_PRICE_FIXField As INVOICEINVOICE_ITEMPRODUCT_PRICE_FIX
    
    ''' <summary>
    ''' Stored as given; nothing here multiplies QUANTITY by the unit price. The caller keeps them
    ''' consistent, for example setting 13.50 for 3 units at 4.50.
    ''' </summary>
    Private pRICE_LINE_AMOUNTField As Decimal
    
    Private oRDER_REFERENCEField As INVOICEINVOICE_ITEMORDER_REFERENCE
    
    Private dELIVERY_REFERENCEField As INVOICEINVOICE_ITEMDELIVERY_REFERENCE
    
    Private iTEM_UDXField As INVOICEINVOICE_ITEMITEM_UDX
    
    Public Property LINE_ITEM_ID() As Byte
        Get
            Return Me.lINE_ITEM_IDField
        End Get
        Set
            Me.lINE_ITEM_IDField = value
        End Set
    End Property
    
    Public Property PRODUCT_ID() As INVOICEINVOICE_ITEMPRODUCT_ID
        Get
            Return Me.pRODUCT_IDField
        End Get
        Set
            Me.pRODUCT_IDField = value
        End Set
    End Property
    
    Public Property QUANTITY() As Decimal
        Get
            Return Me.qUANTITYField
        End Get
        Set
            Me.qUANTITYField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written in the bmecat namespace, unlike its sibling QUANTITY, which stays in the invoice
    ''' namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property ORDER_UNIT() As String
        Get
            Return Me.oRDER_UNITField
        End Get
        Set
            Me.oRDER_UNITField = value
        End Set
    End Property
    
    Public Property PRODUCT_PRICE_FIX() As INVOICEINVOICE_ITEMPRODUCT_PRICE_FIX
        Get
            Return Me.pRODUCT_PRICE_FIXField
        End Get
        Set
            Me.pRODUCT_PRICE_FIXField = value
        End Set
    End Property
    
    Public Property PRICE_LINE_AMOUNT() As Decimal
        Get
            Return Me.pRICE_LINE_AMOUNTField
        End Get
        Set
            Me.pRICE_LINE_AMOUNTField = value
        End Set
    End Property
    
    Public Property ORDER_REFERENCE() As INVOICEINVOICE_ITEMORDER_REFERENCE
        Get
            Return Me.oRDER_REFERENCEField
        End Get
        Set
            Me.oRDER_REFERENCEField = value
        End Set
    End Property
    
    Public Property DELIVERY_REFERENCE() As INVOICEINVOICE_ITEMDELIVERY_REFERENCE
        Get
            Return Me.dELIVERY_REFERENCEField
        End Get
        Set
            Me.dELIVERY_REFERENCEField = value
        End Set
    End Property
    
    Public Property ITEM_UDX() As INVOICEINVOICE_ITEMITEM_UDX
        Get
            Return Me.iTEM_UDXField
        End Get
        Set
            Me.iTEM_UDXField = value
        End Set
    End Property
End Class

''' <summary>
''' Supplier article number and short text, both bmecat strings; either is omitted when Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMPRODUCT_ID
    
    Private sUPPLIER_PIDField As String
    
    Private dESCRIPTION_SHORTField As String
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property SUPPLIER_PID() As String
        Get
            Return Me.sUPPLIER_PIDField
        End Get
        Set
            Me.sUPPLIER_PIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.bmecat.org/bmecat/2005")>  _
    Public Property DESCRIPTION_SHORT() As String
        Get
            Return Me.dESCRIPTION_SHORTField
        End Get
        Set
            Me.dESCRIPTION_SHORTField = value
        End Set
    End Property
End Class

''' <summary>
''' Matches the header-level delivery period field for field, but it is a separate type. A value of
''' one cannot be assigned to a property of the other; the three fields must be copied one by one.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMDELIVERY_REFERENCEDELIVERY_DATE
    
    Private dELIVERY_START_DATEField As Date
    
    Private dELIVERY_END_DATEField As Date
    
    Private typeField As String
    
    ''' <summary>
    ''' Only the date part survives serialization; the time is dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DELIVERY_START_DATE() As Date
        Get
            Return Me.dELIVERY_START_DATEField
        End Get
        Set
            Me.dELIVERY_START_DATEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DELIVERY_END_DATE() As Date
        Get
            Return Me.dELIVERY_END_DATEField
        End Get
        Set
            Me.dELIVERY_END_DATEField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

''' <summary>
''' Extension values of a line item, written as elements whose names contain dots.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_ITEMITEM_UDX
    
    Private uDXMYORGNettoStueckField As Decimal
    
    Private uDXMYORGNettoPositionField As Decimal
    
    Private uDXMYORGSkontoFaktorField As Byte
    
    Private uDXMYORGSkontoBetragField As Byte
    
    ''' <summary>
    ''' VB identifiers cannot contain dots, so the attribute maps the dot-free property name to the
    ''' exact element name. Renaming the property leaves the XML unchanged, but editing the string
    ''' breaks reading of existing documents.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UDX.MYORG.NettoStueck")>  _
    Public Property UDXMYORGNettoStueck() As Decimal
        Get
            Return Me.uDXMYORGNettoStueckField
        End Get
        Set
            Me.uDXMYORGNettoStueckField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("UDX.MYORG.NettoPosition")>  _
    Public Property UDXMYORGNettoPosition() As Decimal
        Get
            Return Me.uDXMYORGNettoPositionField
        End Get
        Set
            Me.uDXMYORGNettoPositionField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Byte accepts whole numbers from 0 to 255 only, so an element holding 2.5 or 300 makes
    ''' Deserialize throw.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UDX.MYORG.SkontoFaktor")>  _
    Public Property UDXMYORGSkontoFaktor() As Byte
        Get
            Return Me.uDXMYORGSkontoFaktorField
        End Get
        Set
            Me.uDXMYORGSkontoFaktorField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same range rule as the factor: any fraction or value above 255 fails to parse.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UDX.MYORG.SkontoBetrag")>  _
    Public Property UDXMYORGSkontoBetrag() As Byte
        Get
            Return Me.uDXMYORGSkontoBetragField
        End Get
        Set
            Me.uDXMYORGSkontoBetragField = value
        End Set
    End Property
End Class

''' <summary>
''' Totals block of the invoice. All values are stored exactly as set; none are computed from the
''' items.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.opentrans.org/XMLSchema/2.0")>  _
Public Class INVOICEINVOICE_SUMMARY
    
    Private tOTAL_ITEM_NUMField As Byte
    
    Private nET_VALUE_GOODSField As Decimal
    
    Private tOTAL_AMOUNTField As Decimal
    
    Private tOTAL_TAXField As INVOICEINVOICE_SUMMARYTOTAL_TAX
    
    ''' <summary>
    ''' Not derived from INVOICE_ITEM_LIST; with three items the caller must set 3. As a Byte, it
    ''' cannot represent more than 255 items.
    ''' </summary>
    Public Property TOTAL_ITEM_NUM() As Byte
        Get
            Return Me.tOTAL_ITEM_NUMField
        End Get
        Set
            Me.tOTAL_ITEM_NUMField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Plain stored amounts with no summing or tax logic; keeping them consistent with the line
    ''' amounts is up to the caller.
    ''' </summary>
    Public Property NET_VALUE_GOODS() As Decimal
        Get
            Return Me.nET_VALUE_GOODSField
        End Get
        Set
            Me.nET_VALUE_GOODSField = value
        End Set
    End Property
    
    Public Property TOTAL_AMOUNT() As Decimal
        Get
            Return Me.tOTAL_AMOUNTField
        End Get
        Set
            Me.tOTAL_AMOUNTField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nested tax object; the serializer omits TOTAL_TAX when it is Nothing.
    ''' </summary>
    Public Property TOTAL_TAX() As INVOICEINVOICE_SUMMARYTOTAL_TAX
        Get
            Return Me.tOTAL_TAXField
        End Get
        Set
            Me.tOTAL_TAXField = value
        End Set
    End Property
End Class
End Namespace
