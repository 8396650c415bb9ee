namespace DatevCore.DatevInvoice {
    using System;
    using System.Diagnostics;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class invoice {
        
        private invoice_info invoice_infoField;
        
        private accounting_info accounting_infoField;
        
        private delivery_period delivery_periodField;
        
        private invoice_issuer invoice_partyField;
        
        private invoice_participant invoice_recipientField;
        
        private invoice_participant delivery_partyField;
        
        private invoice_participant delivery_recipientField;
        
        private invoice_issuer supplier_partyField;
        
        private invoice_participant supplier_issuerField;
        
        private payment_conditions[] payment_conditionsField;
        
        private additional_info_header[] additional_info_headerField;
        
        private invoice_item_list[] invoice_item_listField;
        
        private total_amount total_amountField;
        
        private additional_info_footer[] additional_info_footerField;
        
        private string descriptionField;
        
        private string versionField;
        
        private string generator_infoField;

        private string generating_systemField;
        
        private string xml_dataField;

        private string _schemaLocation = "http://xml.datev.de/bedi/tps/invoice/v050 Belegverwaltung_online_invoice_v050.xsd";

        public invoice()
        {
            this.descriptionField = "DATEV Import invoices";
            this.versionField = "5.0";
            this.xml_dataField = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug";
        }

        public invoice_info invoice_info {
            get {
                return this.invoice_infoField;
            }
            set {
                this.invoice_infoField = value;
            }
        }
        
        public accounting_info accounting_info {
            get {
                return this.accounting_infoField;
            }
            set {
                this.accounting_infoField = value;
            }
        }
        
        public delivery_period delivery_period {
            get {
                return this.delivery_periodField;
            }
            set {
                this.delivery_periodField = value;
            }
        }
        
        public invoice_issuer invoice_party {
            get {
                return this.invoice_partyField;
            }
            set {
                this.invoice_partyField = value;
            }
        }
        
        public invoice_participant invoice_recipient {
            get {
                return this.invoice_recipientField;
            }
            set {
                this.invoice_recipientField = value;
            }
        }
        
        public invoice_participant delivery_party {
            get {
                return this.delivery_partyField;
            }
            set {
                this.delivery_partyField = value;
            }
        }
        
        public invoice_participant delivery_recipient {
            get {
                return this.delivery_recipientField;
            }
            set {
                this.delivery_recipientField = value;
            }
        }
        
        public invoice_issuer supplier_party {
            get {
                return this.supplier_partyField;
            }
            set {
                this.supplier_partyField = value;
            }
        }
        
        public invoice_participant supplier_issuer {
            get {
                return this.supplier_issuerField;
            }
            set {
                this.supplier_issuerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("payment_conditions")]
        public payment_conditions[] payment_conditions {
            get {
                return this.payment_conditionsField;
            }
            set {
                this.payment_conditionsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("additional_info_header")]
        public additional_info_header[] additional_info_header {
            get {
                return this.additional_info_headerField;
            }
            set {
                this.additional_info_headerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("invoice_item_list")]
        public invoice_item_list[] invoice_item_list {
            get {
                return this.invoice_item_listField;
            }
            set {
                this.invoice_item_listField = value;
            }
        }
        
        public total_amount total_amount {
            get {
                return this.total_amountField;
            }
            set {
                this.total_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("additional_info_footer")]
        public additional_info_footer[] additional_info_footer {
            get {
                return this.additional_info_footerField;
            }
            set {
                this.additional_info_footerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string generator_info {
            get {
                return this.generator_infoField;
            }
            set {
                this.generator_infoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string generating_system {
            get {
                return this.generating_systemField;
            }
            set {
                this.generating_systemField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string xml_data {
            get {
                return this.xml_dataField;
            }
            set {
                this.xml_dataField = value;
            }
        }

        [System.Xml.Serialization.XmlAttribute(AttributeName = "schemaLocation", Namespace = System.Xml.Schema.XmlSchema.InstanceNamespace)]
        public string schemaLocation
        {
            get
            {
                return this._schemaLocation;
            }
            set
            {
                this._schemaLocation = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class invoice_info {
        
        private System.DateTime invoice_dateField;
        
        private string invoice_typeField;
        
        private System.DateTime delivery_dateField;
        
        private string invoice_idField;
        
        private string drawee_noField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime invoice_date {
            get {
                return this.invoice_dateField;
            }
            set {
                this.invoice_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string invoice_type {
            get {
                return this.invoice_typeField;
            }
            set {
                this.invoice_typeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime delivery_date {
            get {
                return this.delivery_dateField;
            }
            set {
                this.delivery_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string invoice_id {
            get {
                return this.invoice_idField;
            }
            set {
                this.invoice_idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string drawee_no {
            get {
                return this.drawee_noField;
            }
            set {
                this.drawee_noField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class accounting_info {
        
        private accounting_additional_info[] accounting_additional_infoField;
        
        private string cost_category_idField;
        
        private string cost_category_id2Field;
        
        private decimal cost_amountField;
        
        private bool cost_amountFieldSpecified;
        
        private uint account_noField;
        
        private bool account_noFieldSpecified;
        
        private decimal exchange_rateField;
        
        private bool exchange_rateFieldSpecified;
        
        private decimal eu_tax_rateField;
        
        private bool eu_tax_rateFieldSpecified;
        
        private ushort bu_codeField;
        
        private bool bu_codeFieldSpecified;
        
        private string booking_textField;
        
        [System.Xml.Serialization.XmlElementAttribute("accounting_additional_info")]
        public accounting_additional_info[] accounting_additional_info {
            get {
                return this.accounting_additional_infoField;
            }
            set {
                this.accounting_additional_infoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string cost_category_id {
            get {
                return this.cost_category_idField;
            }
            set {
                this.cost_category_idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string cost_category_id2 {
            get {
                return this.cost_category_id2Field;
            }
            set {
                this.cost_category_id2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal cost_amount {
            get {
                return this.cost_amountField;
            }
            set {
                this.cost_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool cost_amountSpecified {
            get {
                return this.cost_amountFieldSpecified;
            }
            set {
                this.cost_amountFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public uint account_no {
            get {
                return this.account_noField;
            }
            set {
                this.account_noField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool account_noSpecified {
            get {
                return this.account_noFieldSpecified;
            }
            set {
                this.account_noFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal exchange_rate {
            get {
                return this.exchange_rateField;
            }
            set {
                this.exchange_rateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool exchange_rateSpecified {
            get {
                return this.exchange_rateFieldSpecified;
            }
            set {
                this.exchange_rateFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal eu_tax_rate {
            get {
                return this.eu_tax_rateField;
            }
            set {
                this.eu_tax_rateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool eu_tax_rateSpecified {
            get {
                return this.eu_tax_rateFieldSpecified;
            }
            set {
                this.eu_tax_rateFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public ushort bu_code {
            get {
                return this.bu_codeField;
            }
            set {
                this.bu_codeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool bu_codeSpecified {
            get {
                return this.bu_codeFieldSpecified;
            }
            set {
                this.bu_codeFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string booking_text {
            get {
                return this.booking_textField;
            }
            set {
                this.booking_textField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class accounting_additional_info {
        
        private string typeField;
        
        private string contentField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string content {
            get {
                return this.contentField;
            }
            set {
                this.contentField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class delivery_period {
        
        private System.DateTime delivery_date_startField;
        
        private System.DateTime delivery_date_endField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime delivery_date_start {
            get {
                return this.delivery_date_startField;
            }
            set {
                this.delivery_date_startField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime delivery_date_end {
            get {
                return this.delivery_date_endField;
            }
            set {
                this.delivery_date_endField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(invoice_issuer))]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute("invoice_recipient", Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class invoice_participant {
        
        private address addressField;
        
        private account[] accountField;
        
        private string vat_idField;
        
        private string tax_noField;
        
        public address address {
            get {
                return this.addressField;
            }
            set {
                this.addressField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("account")]
        public account[] account {
            get {
                return this.accountField;
            }
            set {
                this.accountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string vat_id {
            get {
                return this.vat_idField;
            }
            set {
                this.vat_idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string tax_no {
            get {
                return this.tax_noField;
            }
            set {
                this.tax_noField = value;
            }
        }
    }
}
