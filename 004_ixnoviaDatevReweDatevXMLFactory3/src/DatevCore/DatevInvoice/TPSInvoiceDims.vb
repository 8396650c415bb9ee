' Defines the object model that System.Xml.Serialization.XmlSerializer maps to and from an invoice
' XML document. invoice is the root element, and every other class here becomes a nested element
' whose scalar properties are written as attributes. Callers build the graph top-down: the header
' objects first, then the party objects, then arrays for the repeated sections. They pass the root
' to the serializer, and reading rebuilds the same graph. Value-type attributes that may be absent
' are paired with an XmlIgnore'd ...Specified flag, and the serializer writes such an attribute
' only while its flag is True. invoice_issuer extends invoice_participant, and the XmlInclude on
' the base class lets either type sit in a property declared as a participant.
Imports System.Xml.Serialization

Namespace DatevCore.DatevInvoice
    
    ''' <summary>
    ''' Root of the document. XmlType and XmlRoot put this element, and through the same attribute
    ''' on every class below, all nested elements into one shared XML namespace; changing the
    ''' namespace string on one class alone would move its elements out of the document's namespace.
    ''' Serializable serves runtime formatters only and has no effect on the XML.
    ''' DebuggerStepThrough makes the debugger step over these plain accessors.
    ''' </summary>
    <Serializable(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class invoice
        
        ''' <summary>
        ''' A child element object left Nothing is simply omitted from the output. Reading a
        ''' document that lacks the element leaves the field Nothing, so consumers must check before
        ''' dereferencing.
        ''' </summary>
        Private invoice_infoField As invoice_info
        
        Private accounting_infoField As accounting_info
        
        Private delivery_periodField As delivery_period
        
        ''' <summary>
        ''' Declared as invoice_issuer rather than the base participant type, so this element may
        ''' carry the extra booking_info_bp child; supplier_party below is declared the same way.
        ''' </summary>
        Private invoice_partyField As invoice_issuer
        
        ''' <summary>
        ''' Declared as the base type. An invoice_issuer instance may still be assigned here; the
        ''' serializer then marks the element with an xsi:type naming the derived type, which only
        ''' works because invoice_participant lists invoice_issuer in its XmlInclude.
        ''' </summary>
        Private invoice_recipientField As invoice_participant
        
        Private delivery_partyField As invoice_participant
        
        Private delivery_recipientField As invoice_participant
        
        Private supplier_partyField As invoice_issuer
        
        Private supplier_issuerField As invoice_participant
        
        ''' <summary>
        ''' Arrays for sections that may repeat. Each one is laid out by the XmlElement attribute on
        ''' its property rather than inside a wrapper element.
        ''' </summary>
        Private payment_conditionsField() As payment_conditions
        
        Private additional_info_headerField() As additional_info_header
        
        Private invoice_item_listField() As invoice_item_list
        
        Private total_amountField() As total_amount
        
        Private additional_info_footerField() As additional_info_footer
        
        ''' <summary>
        ''' Defaults set at construction mean a fresh invoice already writes description, version
        ''' and xml_data. generator_info and generating_system have no default, so they stay Nothing
        ''' and are left out until assigned. A document lacking these attributes keeps the defaults
        ''' after reading, because the serializer only assigns members whose attribute is present.
        ''' </summary>
        Private descriptionField As String = "DATEV Import invoices"
        
        Private versionField As String = "3.0"
        
        Private generator_infoField As String
        
        Private generating_systemField As String
        
        ''' <summary>
        ''' Default fixed note text written as the xml_data attribute. Overwrite it to change the
        ''' note, or set Nothing to drop the attribute.
        ''' </summary>
        Private xml_dataField As String = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug"
        
		''' <summary>
		''' Holds a namespace and a file name separated by one space, the pair form that
		''' xsi:schemaLocation expects. A validator uses the file part to locate the schema for that
		''' namespace.
		''' </summary>
		Private _SchemaLocation As String = "http://xml.datev.de/bedi/tps/invoice/v030 Belegverwaltung_online_invoice_v030.xsd"

        ''' <summary>
        ''' With no XmlElement attribute, the child element takes the property name. The serializer
        ''' writes child elements in the order the properties are declared, so moving a property in
        ''' this class reorders the written elements.
        ''' </summary>
        Public Property invoice_info() As invoice_info
            Get
                Return Me.invoice_infoField
            End Get
            Set
                Me.invoice_infoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as the accounting_info child; leaving it Nothing drops all booking data from the
        ''' document.
        ''' </summary>
        Public Property accounting_info() As accounting_info
            Get
                Return Me.accounting_infoField
            End Get
            Set
                Me.accounting_infoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the delivery span as its own element, separate from the single delivery_date
        ''' attribute on invoice_info; the two are not reconciled here.
        ''' </summary>
        Public Property delivery_period() As delivery_period
            Get
                Return Me.delivery_periodField
            End Get
            Set
                Me.delivery_periodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Accepts an invoice_issuer, so booking_info_bp set on this party is written. The same
        ''' object may also be assigned to another party property, and it is then serialized once
        ''' per property.
        ''' </summary>
        Public Property invoice_party() As invoice_issuer
            Get
                Return Me.invoice_partyField
            End Get
            Set
                Me.invoice_partyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed as the base participant. booking_info_bp is only written here when the assigned
        ''' instance is actually an invoice_issuer.
        ''' </summary>
        Public Property invoice_recipient() As invoice_participant
            Get
                Return Me.invoice_recipientField
            End Get
            Set
                Me.invoice_recipientField = value
            End Set
        End Property
        
        Public Property delivery_party() As invoice_participant
            Get
                Return Me.delivery_partyField
            End Get
            Set
                Me.delivery_partyField = value
            End Set
        End Property
        
        Public Property delivery_recipient() As invoice_participant
            Get
                Return Me.delivery_recipientField
            End Get
            Set
                Me.delivery_recipientField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Second issuer-typed party. Like invoice_party, it can carry booking_info_bp.
        ''' </summary>
        Public Property supplier_party() As invoice_issuer
            Get
                Return Me.supplier_partyField
            End Get
            Set
                Me.supplier_partyField = value
            End Set
        End Property
        
        Public Property supplier_issuer() As invoice_participant
            Get
                Return Me.supplier_issuerField
            End Get
            Set
                Me.supplier_issuerField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElement on an array makes each item a sibling payment_conditions element directly
        ''' under invoice, with no wrapper element. An array of three items writes three consecutive
        ''' elements, and Nothing or an empty array writes none. On reading, consecutive elements of
        ''' that name are gathered into a new array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("payment_conditions")>  _
        Public Property payment_conditions() As payment_conditions()
            Get
                Return Me.payment_conditionsField
            End Get
            Set
                Me.payment_conditionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same unwrapped layout as payment_conditions: one additional_info_header element per
        ''' array item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("additional_info_header")>  _
        Public Property additional_info_header() As additional_info_header()
            Get
                Return Me.additional_info_headerField
            End Get
            Set
                Me.additional_info_headerField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each array item becomes its own invoice_item_list element, so an array of two writes two
        ''' invoice_item_list elements side by side.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("invoice_item_list")>  _
        Public Property invoice_item_list() As invoice_item_list()
            Get
                Return Me.invoice_item_listField
            End Get
            Set
                Me.invoice_item_listField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Declared as an array, so a document may carry several total_amount elements. Nothing
        ''' here requires at least one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("total_amount")>  _
        Public Property total_amount() As total_amount()
            Get
                Return Me.total_amountField
            End Get
            Set
                Me.total_amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written after the item list and totals because of declaration order. Each array item
        ''' becomes its own additional_info_footer element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("additional_info_footer")>  _
        Public Property additional_info_footer() As additional_info_footer()
            Get
                Return Me.additional_info_footerField
            End Get
            Set
                Me.additional_info_footerField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute makes this an attribute of the root element rather than a child element. As
        ''' a String, Nothing omits it, while an empty string writes an empty attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored and written as text, so the serializer passes any assigned value through without
        ''' checking it against the version the type was shaped for.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No default, so this attribute is absent from the root until a caller assigns it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property generator_info() As String
            Get
                Return Me.generator_infoField
            End Get
            Set
                Me.generator_infoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like generator_info, written only after a caller assigns a value.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property generating_system() As String
            Get
                Return Me.generating_systemField
            End Get
            Set
                Me.generating_systemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Initialised to the fixed note above, so it appears on every root unless a caller clears
        ''' it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property xml_data() As String
            Get
                Return Me.xml_dataField
            End Get
            Set
                Me.xml_dataField = value
            End Set
        End Property

		''' <summary>
		''' Qualified with the XML Schema instance namespace, so it is written as the
		''' schema-location hint that validators read, not as an ordinary attribute of this
		''' document's namespace. Setting Nothing removes the hint entirely.
		''' </summary>
		<System.Xml.Serialization.XmlAttributeAttribute(Namespace:="http://www.w3.org/2001/XMLSchema-instance")>
		Public Property schemaLocation() As String
			Get
				Return Me._SchemaLocation
			End Get
			Set(ByVal value As String)
				Me._SchemaLocation = value
			End Set
		End Property

    End Class
    
    ''' <summary>
    ''' Header facts written as attributes of a single invoice_info element. invoice_date and
    ''' delivery_date have no Specified companion, so both are always written when this element
    ''' exists. A Date that was never assigned goes out as the default Date value rather than being
    ''' omitted.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class invoice_info
        
        ''' <summary>
        ''' The only value-type fields in this class are the two Dates, and neither can be
        ''' suppressed. The three String fields are omitted when Nothing.
        ''' </summary>
        Private invoice_dateField As Date
        
        Private invoice_typeField As String
        
        Private delivery_dateField As Date
        
        Private invoice_idField As String
        
        Private drawee_noField As String
        
        ''' <summary>
        ''' DataType "date" writes only the calendar day in yyyy-MM-dd form. A value carrying a time
        ''' of 14:30 loses the time on output, and reading it back yields midnight of that day.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property invoice_date() As Date
            Get
                Return Me.invoice_dateField
            End Get
            Set
                Me.invoice_dateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free text with no enumeration enforced in code. Whatever string is assigned is written
        ''' verbatim.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property invoice_type() As String
            Get
                Return Me.invoice_typeField
            End Get
            Set
                Me.invoice_typeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same day-only formatting as invoice_date. It is independent of delivery_period, which
        ''' may hold a span instead.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property delivery_date() As Date
            Get
                Return Me.delivery_dateField
            End Get
            Set
                Me.delivery_dateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as a String, so leading zeros and letters survive; a value of "000123" is written
        ''' as "000123", not 123.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property invoice_id() As String
            Get
                Return Me.invoice_idField
            End Get
            Set
                Me.invoice_idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted when Nothing, like the other String attributes in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property drawee_no() As String
            Get
                Return Me.drawee_noField
            End Get
            Set
                Me.drawee_noField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Booking data for the invoice: one element with optional attributes plus any number of
    ''' accounting_additional_info children. Four attributes are paired with a Specified flag, and
    ''' cost_category_id, cost_category_id2 and booking_text are omitted only by leaving them
    ''' Nothing.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class accounting_info
        
        ''' <summary>
        ''' Repeated child elements written before this element's attributes are considered, since
        ''' attributes always sit on the start tag.
        ''' </summary>
        Private accounting_additional_infoField() As accounting_additional_info
        
        Private cost_category_idField As String
        
        Private cost_category_id2Field As String
        
        ''' <summary>
        ''' Amounts and rates are held as String and written exactly as given. The caller chooses
        ''' the decimal separator and precision: "1234.50" goes out unchanged, and nothing here
        ''' parses or rounds it.
        ''' </summary>
        Private cost_amountField As String
        
        ''' <summary>
        ''' cost_amountSpecified gates the cost_amount attribute. The serializer looks for a Boolean
        ''' member named after the property plus "Specified" and writes the attribute only while it
        ''' is True, even when cost_amount holds text. On reading, the serializer sets the flag True
        ''' when the attribute is present, so the flag also tells whether the value came from the
        ''' document.
        ''' </summary>
        Private cost_amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' UInt32 holds 0 through 4294967295, so a negative account number cannot be stored. The
        ''' default 0 is not written unless account_noSpecified is set True.
        ''' </summary>
        Private account_noField As UInt32
        
        Private account_noFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text like cost_amount, but suppressed while exchange_rateSpecified is False, regardless
        ''' of content.
        ''' </summary>
        Private exchange_rateField As String
        
        Private exchange_rateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same pairing as exchange_rate. A rate assigned without its flag is silently dropped from
        ''' the output.
        ''' </summary>
        Private eu_tax_rateField As String
        
        Private eu_tax_rateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Byte restricts bu_code to 0 through 255, and a larger number fails when converted on
        ''' assignment. An unset bu_code stays 0 and is omitted while bu_codeSpecified is False; to
        ''' write a real 0, set the flag True.
        ''' </summary>
        Private bu_codeField As Byte
        
        Private bu_codeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text with no length check here. It is omitted only when Nothing.
        ''' </summary>
        Private booking_textField As String
        
        ''' <summary>
        ''' One accounting_additional_info element per array item, placed directly inside
        ''' accounting_info.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("accounting_additional_info")>  _
        Public Property accounting_additional_info() As accounting_additional_info()
            Get
                Return Me.accounting_additional_infoField
            End Get
            Set
                Me.accounting_additional_infoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No Specified flag: the attribute appears whenever the string is non-Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cost_category_id() As String
            Get
                Return Me.cost_category_idField
            End Get
            Set
                Me.cost_category_idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cost_category_id2() As String
            Get
                Return Me.cost_category_id2Field
            End Get
            Set
                Me.cost_category_id2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cost_amount() As String
            Get
                Return Me.cost_amountField
            End Get
            Set
                Me.cost_amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Marked XmlIgnore so the flag itself never appears in the XML; it only steers whether
        ''' cost_amount is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cost_amountSpecified() As Boolean
            Get
                Return Me.cost_amountFieldSpecified
            End Get
            Set
                Me.cost_amountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an unsigned integer attribute, in decimal with no grouping, when
        ''' account_noSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property account_no() As UInt32
            Get
                Return Me.account_noField
            End Get
            Set
                Me.account_noField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be set True alongside account_no. Leaving it False drops the account number even
        ''' after a value was assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property account_noSpecified() As Boolean
            Get
                Return Me.account_noFieldSpecified
            End Get
            Set
                Me.account_noFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property exchange_rate() As String
            Get
                Return Me.exchange_rateField
            End Get
            Set
                Me.exchange_rateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for exchange_rate. The serializer sets it True while reading a document that has
        ''' the attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property exchange_rateSpecified() As Boolean
            Get
                Return Me.exchange_rateFieldSpecified
            End Get
            Set
                Me.exchange_rateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property eu_tax_rate() As String
            Get
                Return Me.eu_tax_rateField
            End Get
            Set
                Me.eu_tax_rateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for eu_tax_rate, with the same read and write behaviour as the other flags in this
        ''' class.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property eu_tax_rateSpecified() As Boolean
            Get
                Return Me.eu_tax_rateFieldSpecified
            End Get
            Set
                Me.eu_tax_rateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bu_code() As Byte
            Get
                Return Me.bu_codeField
            End Get
            Set
                Me.bu_codeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Distinguishes "no code" from code 0, which the Byte alone cannot express.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bu_codeSpecified() As Boolean
            Get
                Return Me.bu_codeFieldSpecified
            End Get
            Set
                Me.bu_codeFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property booking_text() As String
            Get
                Return Me.booking_textField
            End Get
            Set
                Me.booking_textField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A type/content pair written as two attributes on each accounting_additional_info element.
    ''' Both are plain strings, so Nothing omits either one, and nothing requires them to be set
    ''' together.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class accounting_additional_info
        
        Private typeField As String
        
        Private contentField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property content() As String
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Start and end of a delivery span. Neither date has a Specified flag, so both attributes are
    ''' always written once the element is present, and nothing here checks that the start precedes
    ''' the end.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class delivery_period
        
        Private delivery_date_startField As Date
        
        Private delivery_date_endField As Date
        
        ''' <summary>
        ''' Day-only output as with invoice_date: any time of day is lost on writing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property delivery_date_start() As Date
            Get
                Return Me.delivery_date_startField
            End Get
            Set
                Me.delivery_date_startField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written even when unassigned, as the default Date value, so a caller wanting a one-day
        ''' span must set both ends.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property delivery_date_end() As Date
            Get
                Return Me.delivery_date_endField
            End Get
            Set
                Me.delivery_date_endField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A participant with an extra booking_info_bp child. It is a named (non-anonymous) type, which
    ''' lets it be identified by xsi:type when placed in a property typed as the base class;
    ''' serialized on its own, its root element is named invoice_party. The serializer writes the
    ''' inherited address and account elements before booking_info_bp, because base-class members
    ''' come first.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute("invoice_party", Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class invoice_issuer
        Inherits invoice_participant
        
        ''' <summary>
        ''' Nothing omits the booking_info_bp element; the participant data is still written.
        ''' </summary>
        Private booking_info_bpField As booking_info_bp
        
        Public Property booking_info_bp() As booking_info_bp
            Get
                Return Me.booking_info_bpField
            End Get
            Set
                Me.booking_info_bpField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a single attribute with no Specified flag, so a present booking_info_bp element always
    ''' carries bp_account_no, writing 0 if it was never assigned.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class booking_info_bp
        
        ''' <summary>
        ''' UInt32 like account_no in accounting_info: 0 through 4294967295, no negative values.
        ''' </summary>
        Private bp_account_noField As UInt32
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bp_account_no() As UInt32
            Get
                Return Me.bp_account_noField
            End Get
            Set
                Me.bp_account_noField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Base party type. XmlInclude registers invoice_issuer with the serializer; without it,
    ''' serializing an invoice_issuer through a property typed invoice_participant raises
    ''' InvalidOperationException because the derived type is unknown. When reading, an element
    ''' whose xsi:type names invoice_issuer is created as invoice_issuer. On its own, the root
    ''' element is named invoice_recipient.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute("invoice_recipient", Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(invoice_issuer))>  _
    Public Class invoice_participant
        
        ''' <summary>
        ''' Single address child element, omitted when Nothing.
        ''' </summary>
        Private addressField As address
        
        ''' <summary>
        ''' One account element per array item, directly under the party element, so a party with
        ''' two bank accounts writes two account elements.
        ''' </summary>
        Private accountField() As account
        
        ''' <summary>
        ''' vat_id and tax_no are independent optional attributes. Both, either or neither may be
        ''' written, depending on which are non-Nothing.
        ''' </summary>
        Private vat_idField As String
        
        Private tax_noField As String
        
        Public Property address() As address
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("account")>  _
        Public Property account() As account()
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property vat_id() As String
            Get
                Return Me.vat_idField
            End Get
            Set
                Me.vat_idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tax_no() As String
            Get
                Return Me.tax_noField
            End Get
            Set
                Me.tax_noField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Postal and contact data written entirely as attributes of one address element. gln is the
    ''' only value type, so it alone needs a Specified flag; every String member is omitted simply
    ''' by leaving it Nothing.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class address
        
        Private nameField As String
        
        Private streetField As String
        
        Private boxnoField As String
        
        Private zipField As String
        
        Private cityField As String
        
        Private countryField As String
        
        Private phoneField As String
        
        Private faxField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' Long holds up to 9223372036854775807, so numbers longer than Integer's 2147483647 limit
        ''' fit. The value is written without leading zeros because it is numeric, not text.
        ''' </summary>
        Private glnField As Long
        
        ''' <summary>
        ''' Must be True for gln to be written. An assigned gln with this flag False is dropped
        ''' silently.
        ''' </summary>
        Private glnFieldSpecified As Boolean
        
        Private party_idField As String
        
        ''' <summary>
        ''' name through email are plain attributes, written in declaration order on the start tag,
        ''' with no format checks in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property street() As String
            Get
                Return Me.streetField
            End Get
            Set
                Me.streetField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property boxno() As String
            Get
                Return Me.boxnoField
            End Get
            Set
                Me.boxnoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as text so postal codes with leading zeros or letters are preserved exactly.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free text with no code list enforced here; whatever string is assigned is written.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property country() As String
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property gln() As Long
            Get
                Return Me.glnField
            End Get
            Set
                Me.glnField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True by the serializer when reading an address that carries gln; check it before
        ''' trusting a gln of 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property glnSpecified() As Boolean
            Get
                Return Me.glnFieldSpecified
            End Get
            Set
                Me.glnFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last attribute of the element; omitted when Nothing, like the other strings.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property party_id() As String
            Get
                Return Me.party_idField
            End Get
            Set
                Me.party_idField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Bank account details as six optional String attributes on each account element. Each is
    ''' written only when non-Nothing, and nothing here requires any particular subset to be filled.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class account
        
        ''' <summary>
        ''' bank_account and bank_code are text, so leading zeros survive, for example "0012345".
        ''' </summary>
        Private bank_accountField As String
        
        Private bank_codeField As String
        
        Private bank_nameField As String
        
        Private bank_countryField As String
        
        Private ibanField As String
        
        Private swiftcodeField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bank_account() As String
            Get
                Return Me.bank_accountField
            End Get
            Set
                Me.bank_accountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bank_code() As String
            Get
                Return Me.bank_codeField
            End Get
            Set
                Me.bank_codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bank_name() As String
            Get
                Return Me.bank_nameField
            End Get
            Set
                Me.bank_nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bank_country() As String
            Get
                Return Me.bank_countryField
            End Get
            Set
                Me.bank_countryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' iban and swiftcode are written verbatim, including any spaces the caller leaves in.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property iban() As String
            Get
                Return Me.ibanField
            End Get
            Set
                Me.ibanField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property swiftcode() As String
            Get
                Return Me.swiftcodeField
            End Get
            Set
                Me.swiftcodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Payment terms: repeated bonus, discount and rebate children, then attributes. Every Date,
    ''' Short and Boolean attribute here has a Specified flag, so a caller sets, for example,
    ''' due_date and due_dateSpecified = True together; forgetting the flag silently drops the due
    ''' date.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class payment_conditions
        
        ''' <summary>
        ''' Three independent arrays, each written as unwrapped repeated elements named bonus,
        ''' discount and rebate, in that order.
        ''' </summary>
        Private bonusField() As bonus
        
        Private discountField() As discount
        
        Private rebateField() As rebate
        
        ''' <summary>
        ''' Without due_dateSpecified the default Date in this field is never written.
        ''' </summary>
        Private due_dateField As Date
        
        Private due_dateFieldSpecified As Boolean
        
        Private payment_conditions_textField As String
        
        ''' <summary>
        ''' time_of_payment pairs with amount_of_payment by name only. The amount has no flag of its
        ''' own and is omitted only when Nothing, so a date can be written without an amount, or the
        ''' reverse.
        ''' </summary>
        Private time_of_paymentField As Date
        
        Private time_of_paymentFieldSpecified As Boolean
        
        Private amount_of_paymentField As String
        
        ''' <summary>
        ''' Same independent pairing for the part payment: time_of_part_paymentSpecified controls
        ''' only the date.
        ''' </summary>
        Private time_of_part_paymentField As Date
        
        Private time_of_part_paymentFieldSpecified As Boolean
        
        Private amount_of_part_paymentField As String
        
        ''' <summary>
        ''' Short allows -32768 through 32767. The id is written only while
        ''' payment_conditions_idSpecified is True.
        ''' </summary>
        Private payment_conditions_idField As Short
        
        Private payment_conditions_idFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Boolean needs the flag to tell "not stated" from False. With the flag False nothing is
        ''' written; with it True the attribute reads "true" or "false".
        ''' </summary>
        Private payment_dunning_blockField As Boolean
        
        Private payment_dunning_blockFieldSpecified As Boolean
        
        ''' <summary>
        ''' Currency text with no Specified flag, written whenever non-Nothing and not checked
        ''' against bonus or discount currencies.
        ''' </summary>
        Private currencyField As String
        
        <System.Xml.Serialization.XmlElementAttribute("bonus")>  _
        Public Property bonus() As bonus()
            Get
                Return Me.bonusField
            End Get
            Set
                Me.bonusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("discount")>  _
        Public Property discount() As discount()
            Get
                Return Me.discountField
            End Get
            Set
                Me.discountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("rebate")>  _
        Public Property rebate() As rebate()
            Get
                Return Me.rebateField
            End Get
            Set
                Me.rebateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Day-only output as for the other date attributes, subject to due_dateSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property due_date() As Date
            Get
                Return Me.due_dateField
            End Get
            Set
                Me.due_dateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property due_dateSpecified() As Boolean
            Get
                Return Me.due_dateFieldSpecified
            End Get
            Set
                Me.due_dateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property payment_conditions_text() As String
            Get
                Return Me.payment_conditions_textField
            End Get
            Set
                Me.payment_conditions_textField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property time_of_payment() As Date
            Get
                Return Me.time_of_paymentField
            End Get
            Set
                Me.time_of_paymentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property time_of_paymentSpecified() As Boolean
            Get
                Return Me.time_of_paymentFieldSpecified
            End Get
            Set
                Me.time_of_paymentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text amount written verbatim; for example "250.00" stays "250.00".
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property amount_of_payment() As String
            Get
                Return Me.amount_of_paymentField
            End Get
            Set
                Me.amount_of_paymentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property time_of_part_payment() As Date
            Get
                Return Me.time_of_part_paymentField
            End Get
            Set
                Me.time_of_part_paymentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property time_of_part_paymentSpecified() As Boolean
            Get
                Return Me.time_of_part_paymentFieldSpecified
            End Get
            Set
                Me.time_of_part_paymentFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property amount_of_part_payment() As String
            Get
                Return Me.amount_of_part_paymentField
            End Get
            Set
                Me.amount_of_part_paymentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property payment_conditions_id() As Short
            Get
                Return Me.payment_conditions_idField
            End Get
            Set
                Me.payment_conditions_idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property payment_conditions_idSpecified() As Boolean
            Get
                Return Me.payment_conditions_idFieldSpecified
            End Get
            Set
                Me.payment_conditions_idFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading a document without this attribute leaves both the value and its flag False.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property payment_dunning_block() As Boolean
            Get
                Return Me.payment_dunning_blockField
            End Get
            Set
                Me.payment_dunning_blockField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property payment_dunning_blockSpecified() As Boolean
            Get
                Return Me.payment_dunning_blockFieldSpecified
            End Get
            Set
                Me.payment_dunning_blockFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A bonus entry. The date and the percentage are optional through flags; the base amount, tax,
    ''' tax amount and amount are text written verbatim. Nothing computes one value from another: a
    ''' percentage of "2" and a base of "100.00" do not fill bonus_amount, so the caller must supply
    ''' "2.00" itself.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class bonus
        
        ''' <summary>
        ''' payment_date is written only while payment_dateSpecified is True, day-only like the
        ''' other dates.
        ''' </summary>
        Private payment_dateField As Date
        
        Private payment_dateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike the other text amounts, the percentage has a flag, so it is written only when it
        ''' holds text and bonus_percentageSpecified is True.
        ''' </summary>
        Private bonus_percentageField As String
        
        Private bonus_percentageFieldSpecified As Boolean
        
        ''' <summary>
        ''' The base, tax, tax amount and amount are omitted only when Nothing, independently of the
        ''' flags above.
        ''' </summary>
        Private bonus_base_amountField As String
        
        Private bonus_taxField As String
        
        Private bonus_tax_amountField As String
        
        Private bonus_amountField As String
        
        ''' <summary>
        ''' Each bonus carries its own currency attribute, separate from the one on
        ''' payment_conditions.
        ''' </summary>
        Private currencyField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property payment_date() As Date
            Get
                Return Me.payment_dateField
            End Get
            Set
                Me.payment_dateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property payment_dateSpecified() As Boolean
            Get
                Return Me.payment_dateFieldSpecified
            End Get
            Set
                Me.payment_dateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bonus_percentage() As String
            Get
                Return Me.bonus_percentageField
            End Get
            Set
                Me.bonus_percentageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True by the serializer when a document's bonus element carries the percentage
        ''' attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bonus_percentageSpecified() As Boolean
            Get
                Return Me.bonus_percentageFieldSpecified
            End Get
            Set
                Me.bonus_percentageFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bonus_base_amount() As String
            Get
                Return Me.bonus_base_amountField
            End Get
            Set
                Me.bonus_base_amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bonus_tax() As String
            Get
                Return Me.bonus_taxField
            End Get
            Set
                Me.bonus_taxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bonus_tax_amount() As String
            Get
                Return Me.bonus_tax_amountField
            End Get
            Set
                Me.bonus_tax_amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bonus_amount() As String
            Get
                Return Me.bonus_amountField
            End Get
            Set
                Me.bonus_amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as bonus, with discount_ member names. The two classes share no base type, so
    ''' code filling both must set each one separately, including each pair of Specified flags.
    ''' </summary>
    <Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class discount
        
        Private payment_dateField As Date
        
        ''' <summary>
        ''' Gate for payment_date. A discount with a date but this flag False is written without any
        ''' date.
        ''' </summary>
        Private payment_dateFieldSpecified As Boolean
        
        Private discount_percentageField As String
        
        ''' <summary>
        ''' Must be True, together with non-Nothing text, for discount_percentage to appear.
        ''' </summary>
        Private discount_percentageFieldSpecified As Boolean
        
        Private discount_base_amountField As String
        
        Private discount_taxField As String
        
        Private discount_tax_amountField As String
        
        ''' <summary>
        ''' Text amount written as given; nothing derives it from the base amount and percentage.
        ''' </summary>
        Private discount_amountField As String
        
        Private currencyField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property payment_date() As Date
            Get
                Return Me.payment_dateField
            End Get
            Set
                Me.payment_dateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property payment_dateSpecified() As Boolean
            Get
                Return Me.payment_dateFieldSpecified
            End Get
            Set
                Me.payment_dateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property discount_percentage() As String
            Get
                Return Me.discount_percentageField
            End Get
            Set
                Me.discount_percentageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set by the serializer on reading when the percentage attribute is present, so it also
        ''' shows whether a percentage was supplied.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discount_percentageSpecified() As Boolean
            Get
                Return Me.discount_percentageFieldSpecified
            End Get
            Set
                Me.discount_percentageFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property discount_base_amount() As String
            Get
                Return Me.discount_base_amountField
            End Get
            Set
                Me.discount_base_amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property discount_tax() As String
            Get
                Return Me.discount_taxField
            End Get
            Set
                Me.discount_taxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property discount_tax_amount() As String
            Get
                Return Me.discount_tax_amountField
            End Get
            Set
                Me.discount_tax_amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property discount_amount() As String
            Get
                Return Me.discount_amountField
            End Get
            Set
                Me.discount_amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Per-discount currency, omitted when Nothing and not compared with any other currency
        ''' field.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
	End Class
End Namespace
