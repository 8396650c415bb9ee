Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace DatevCore.DatevInvoice
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class rebate
        
        Private payment_dateField As Date
        
        Private payment_dateFieldSpecified As Boolean
        
        Private rebate_percentageField As String
        
        Private rebate_percentageFieldSpecified As Boolean
        
        Private rebate_base_amountField As String
        
        Private rebate_taxField As String
        
        Private rebate_tax_amountField As String
        
        Private rebate_amountField As String
        
        Private currencyField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property payment_date() As Date
            Get
                Return Me.payment_dateField
            End Get
            Set
                Me.payment_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property payment_dateSpecified() As Boolean
            Get
                Return Me.payment_dateFieldSpecified
            End Get
            Set
                Me.payment_dateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rebate_percentage() As String
            Get
                Return Me.rebate_percentageField
            End Get
            Set
                Me.rebate_percentageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rebate_percentageSpecified() As Boolean
            Get
                Return Me.rebate_percentageFieldSpecified
            End Get
            Set
                Me.rebate_percentageFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rebate_base_amount() As String
            Get
                Return Me.rebate_base_amountField
            End Get
            Set
                Me.rebate_base_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rebate_tax() As String
            Get
                Return Me.rebate_taxField
            End Get
            Set
                Me.rebate_taxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rebate_tax_amount() As String
            Get
                Return Me.rebate_tax_amountField
            End Get
            Set
                Me.rebate_tax_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rebate_amount() As String
            Get
                Return Me.rebate_amountField
            End Get
            Set
                Me.rebate_amountField = value
            End Set
        End Property
        
        '''<remarks/>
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class additional_info_header
        
        Private typeField As String
        
        Private contentField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class invoice_item_list
        
        Private price_line_amountField() As price_line_amount
        
        Private accounting_infoField() As accounting_info
        
        Private deliverynote_idField As String
        
        Private delivery_dateField As Date
        
        Private delivery_dateFieldSpecified As Boolean
        
        Private product_idField As String
        
        Private description_shortField As String
        
        Private quantityField As String
        
        Private order_unitField As String
        
        Private net_product_priceField As String
        
        Private gross_product_priceField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("price_line_amount")>  _
        Public Property price_line_amount() As price_line_amount()
            Get
                Return Me.price_line_amountField
            End Get
            Set
                Me.price_line_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("accounting_info")>  _
        Public Property accounting_info() As accounting_info()
            Get
                Return Me.accounting_infoField
            End Get
            Set
                Me.accounting_infoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property deliverynote_id() As String
            Get
                Return Me.deliverynote_idField
            End Get
            Set
                Me.deliverynote_idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property delivery_date() As Date
            Get
                Return Me.delivery_dateField
            End Get
            Set
                Me.delivery_dateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property delivery_dateSpecified() As Boolean
            Get
                Return Me.delivery_dateFieldSpecified
            End Get
            Set
                Me.delivery_dateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property product_id() As String
            Get
                Return Me.product_idField
            End Get
            Set
                Me.product_idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property description_short() As String
            Get
                Return Me.description_shortField
            End Get
            Set
                Me.description_shortField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property quantity() As String
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property order_unit() As String
            Get
                Return Me.order_unitField
            End Get
            Set
                Me.order_unitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property net_product_price() As String
            Get
                Return Me.net_product_priceField
            End Get
            Set
                Me.net_product_priceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property gross_product_price() As String
            Get
                Return Me.gross_product_priceField
            End Get
            Set
                Me.gross_product_priceField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class price_line_amount
        
        Private net_price_line_amountField As String
        
        Private gross_price_line_amountField As String
        
        Private tax_amountField As String
        
        Private taxField As String
        
        Private currencyField As String
        
        Private cause_of_tax_exemptionField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property net_price_line_amount() As String
            Get
                Return Me.net_price_line_amountField
            End Get
            Set
                Me.net_price_line_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property gross_price_line_amount() As String
            Get
                Return Me.gross_price_line_amountField
            End Get
            Set
                Me.gross_price_line_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tax_amount() As String
            Get
                Return Me.tax_amountField
            End Get
            Set
                Me.tax_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tax() As String
            Get
                Return Me.taxField
            End Get
            Set
                Me.taxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cause_of_tax_exemption() As String
            Get
                Return Me.cause_of_tax_exemptionField
            End Get
            Set
                Me.cause_of_tax_exemptionField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class total_amount
        
        Private tax_lineField() As tax_line
        
        Private net_total_amountField As String
        
        Private total_amount_deductionsField As String
        
        Private total_amount_additionsField As String
        
        Private total_shipment_costsField As String
        
        Private total_gross_amount_excluding_thirdparty_collectionField As String
        
        Private total_gross_amount_including_thirdparty_collectionField As String
        
        Private currencyField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("tax_line")>  _
        Public Property tax_line() As tax_line()
            Get
                Return Me.tax_lineField
            End Get
            Set
                Me.tax_lineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property net_total_amount() As String
            Get
                Return Me.net_total_amountField
            End Get
            Set
                Me.net_total_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property total_amount_deductions() As String
            Get
                Return Me.total_amount_deductionsField
            End Get
            Set
                Me.total_amount_deductionsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property total_amount_additions() As String
            Get
                Return Me.total_amount_additionsField
            End Get
            Set
                Me.total_amount_additionsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property total_shipment_costs() As String
            Get
                Return Me.total_shipment_costsField
            End Get
            Set
                Me.total_shipment_costsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute("total_gross_amount_excluding_third-party_collection")>  _
        Public Property total_gross_amount_excluding_thirdparty_collection() As String
            Get
                Return Me.total_gross_amount_excluding_thirdparty_collectionField
            End Get
            Set
                Me.total_gross_amount_excluding_thirdparty_collectionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute("total_gross_amount_including_third-party_collection")>  _
        Public Property total_gross_amount_including_thirdparty_collection() As String
            Get
                Return Me.total_gross_amount_including_thirdparty_collectionField
            End Get
            Set
                Me.total_gross_amount_including_thirdparty_collectionField = value
            End Set
        End Property
        
        '''<remarks/>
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class tax_line
        
        Private net_price_line_amountField As String
        
        Private gross_price_line_amountField As String
        
        Private taxField As String
        
        Private tax_amountField As String
        
        Private currencyField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property net_price_line_amount() As String
            Get
                Return Me.net_price_line_amountField
            End Get
            Set
                Me.net_price_line_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property gross_price_line_amount() As String
            Get
                Return Me.gross_price_line_amountField
            End Get
            Set
                Me.gross_price_line_amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tax() As String
            Get
                Return Me.taxField
            End Get
            Set
                Me.taxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property tax_amount() As String
            Get
                Return Me.tax_amountField
            End Get
            Set
                Me.tax_amountField = value
            End Set
        End Property
        
        '''<remarks/>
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/invoice/v030", IsNullable:=false)>  _
    Public Class additional_info_footer
        
        Private typeField As String
        
        Private contentField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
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

End Namespace
