// DATEV invoice format 5.0: the parts of the invoice that invoice.cs does not hold (parties,
// payment conditions, items, totals). Written for the 5.0 schema as FactoryInvoice fills it:
// one price line and one accounting line per item, one total, decimal tax rates and percentages.
namespace DatevCore.DatevInvoice {
    
    /// <summary>
    /// A party that issues or receives the invoice; unlike the other participants it may carry the account of the business partner.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute("invoice_party", Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class invoice_issuer : invoice_participant {
        
        private booking_info_bp booking_info_bpField;
        
        public booking_info_bp booking_info_bp {
            get {
                return this.booking_info_bpField;
            }
            set {
                this.booking_info_bpField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class booking_info_bp {
        
        private uint bp_account_noField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public uint bp_account_no {
            get {
                return this.bp_account_noField;
            }
            set {
                this.bp_account_noField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class address {
        
        private string nameField;
        
        private string streetField;
        
        private string boxnoField;
        
        private string zipField;
        
        private string cityField;
        
        private string countryField;
        
        private string phoneField;
        
        private string faxField;
        
        private string emailField;
        
        private long glnField;
        
        private bool glnSpecifiedField;
        
        private string party_idField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string street {
            get {
                return this.streetField;
            }
            set {
                this.streetField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string boxno {
            get {
                return this.boxnoField;
            }
            set {
                this.boxnoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string zip {
            get {
                return this.zipField;
            }
            set {
                this.zipField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string city {
            get {
                return this.cityField;
            }
            set {
                this.cityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string country {
            get {
                return this.countryField;
            }
            set {
                this.countryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string phone {
            get {
                return this.phoneField;
            }
            set {
                this.phoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string fax {
            get {
                return this.faxField;
            }
            set {
                this.faxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string email {
            get {
                return this.emailField;
            }
            set {
                this.emailField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public long gln {
            get {
                return this.glnField;
            }
            set {
                this.glnField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool glnSpecified {
            get {
                return this.glnSpecifiedField;
            }
            set {
                this.glnSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string party_id {
            get {
                return this.party_idField;
            }
            set {
                this.party_idField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class account {
        
        private string bank_accountField;
        
        private string bank_codeField;
        
        private string bank_nameField;
        
        private string bank_countryField;
        
        private string ibanField;
        
        private string swiftcodeField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bank_account {
            get {
                return this.bank_accountField;
            }
            set {
                this.bank_accountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bank_code {
            get {
                return this.bank_codeField;
            }
            set {
                this.bank_codeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bank_name {
            get {
                return this.bank_nameField;
            }
            set {
                this.bank_nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bank_country {
            get {
                return this.bank_countryField;
            }
            set {
                this.bank_countryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string iban {
            get {
                return this.ibanField;
            }
            set {
                this.ibanField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string swiftcode {
            get {
                return this.swiftcodeField;
            }
            set {
                this.swiftcodeField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class payment_conditions {
        
        private bonus[] bonusField;
        
        private discount[] discountField;
        
        private rebate[] rebateField;
        
        private System.DateTime due_dateField;
        
        private bool due_dateSpecifiedField;
        
        private string payment_conditions_textField;
        
        private System.DateTime time_of_paymentField;
        
        private bool time_of_paymentSpecifiedField;
        
        private string amount_of_paymentField;
        
        private System.DateTime time_of_part_paymentField;
        
        private bool time_of_part_paymentSpecifiedField;
        
        private string amount_of_part_paymentField;
        
        private short payment_conditions_idField;
        
        private bool payment_conditions_idSpecifiedField;
        
        private bool payment_dunning_blockField;
        
        private bool payment_dunning_blockSpecifiedField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlElementAttribute("bonus")]
        public bonus[] bonus {
            get {
                return this.bonusField;
            }
            set {
                this.bonusField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("discount")]
        public discount[] discount {
            get {
                return this.discountField;
            }
            set {
                this.discountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("rebate")]
        public rebate[] rebate {
            get {
                return this.rebateField;
            }
            set {
                this.rebateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime due_date {
            get {
                return this.due_dateField;
            }
            set {
                this.due_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool due_dateSpecified {
            get {
                return this.due_dateSpecifiedField;
            }
            set {
                this.due_dateSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string payment_conditions_text {
            get {
                return this.payment_conditions_textField;
            }
            set {
                this.payment_conditions_textField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime time_of_payment {
            get {
                return this.time_of_paymentField;
            }
            set {
                this.time_of_paymentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool time_of_paymentSpecified {
            get {
                return this.time_of_paymentSpecifiedField;
            }
            set {
                this.time_of_paymentSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string amount_of_payment {
            get {
                return this.amount_of_paymentField;
            }
            set {
                this.amount_of_paymentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime time_of_part_payment {
            get {
                return this.time_of_part_paymentField;
            }
            set {
                this.time_of_part_paymentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool time_of_part_paymentSpecified {
            get {
                return this.time_of_part_paymentSpecifiedField;
            }
            set {
                this.time_of_part_paymentSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string amount_of_part_payment {
            get {
                return this.amount_of_part_paymentField;
            }
            set {
                this.amount_of_part_paymentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public short payment_conditions_id {
            get {
                return this.payment_conditions_idField;
            }
            set {
                this.payment_conditions_idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool payment_conditions_idSpecified {
            get {
                return this.payment_conditions_idSpecifiedField;
            }
            set {
                this.payment_conditions_idSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public bool payment_dunning_block {
            get {
                return this.payment_dunning_blockField;
            }
            set {
                this.payment_dunning_blockField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool payment_dunning_blockSpecified {
            get {
                return this.payment_dunning_blockSpecifiedField;
            }
            set {
                this.payment_dunning_blockSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    /// <summary>
    /// Bonus: a reduction granted afterwards. In 5.0 the percentage and the tax rate are decimals.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class bonus {
        
        private System.DateTime payment_dateField;
        
        private bool payment_dateSpecifiedField;
        
        private decimal bonus_percentageField;
        
        private bool bonus_percentageSpecifiedField;
        
        private string bonus_base_amountField;
        
        private decimal bonus_taxField;
        
        private string bonus_tax_amountField;
        
        private string bonus_amountField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime payment_date {
            get {
                return this.payment_dateField;
            }
            set {
                this.payment_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool payment_dateSpecified {
            get {
                return this.payment_dateSpecifiedField;
            }
            set {
                this.payment_dateSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal bonus_percentage {
            get {
                return this.bonus_percentageField;
            }
            set {
                this.bonus_percentageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool bonus_percentageSpecified {
            get {
                return this.bonus_percentageSpecifiedField;
            }
            set {
                this.bonus_percentageSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bonus_base_amount {
            get {
                return this.bonus_base_amountField;
            }
            set {
                this.bonus_base_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal bonus_tax {
            get {
                return this.bonus_taxField;
            }
            set {
                this.bonus_taxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bonus_tax_amount {
            get {
                return this.bonus_tax_amountField;
            }
            set {
                this.bonus_tax_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string bonus_amount {
            get {
                return this.bonus_amountField;
            }
            set {
                this.bonus_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    /// <summary>
    /// Discount (Skonto) for payment within a period. In 5.0 the percentage and the tax rate are decimals.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class discount {
        
        private System.DateTime payment_dateField;
        
        private bool payment_dateSpecifiedField;
        
        private decimal discount_percentageField;
        
        private bool discount_percentageSpecifiedField;
        
        private string discount_base_amountField;
        
        private decimal discount_taxField;
        
        private string discount_tax_amountField;
        
        private string discount_amountField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime payment_date {
            get {
                return this.payment_dateField;
            }
            set {
                this.payment_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool payment_dateSpecified {
            get {
                return this.payment_dateSpecifiedField;
            }
            set {
                this.payment_dateSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal discount_percentage {
            get {
                return this.discount_percentageField;
            }
            set {
                this.discount_percentageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discount_percentageSpecified {
            get {
                return this.discount_percentageSpecifiedField;
            }
            set {
                this.discount_percentageSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string discount_base_amount {
            get {
                return this.discount_base_amountField;
            }
            set {
                this.discount_base_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal discount_tax {
            get {
                return this.discount_taxField;
            }
            set {
                this.discount_taxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string discount_tax_amount {
            get {
                return this.discount_tax_amountField;
            }
            set {
                this.discount_tax_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string discount_amount {
            get {
                return this.discount_amountField;
            }
            set {
                this.discount_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    /// <summary>
    /// Rebate (Rabatt) on the amount. In 5.0 the percentage and the tax rate are decimals.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class rebate {
        
        private System.DateTime payment_dateField;
        
        private bool payment_dateSpecifiedField;
        
        private decimal rebate_percentageField;
        
        private bool rebate_percentageSpecifiedField;
        
        private string rebate_base_amountField;
        
        private decimal rebate_taxField;
        
        private string rebate_tax_amountField;
        
        private string rebate_amountField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime payment_date {
            get {
                return this.payment_dateField;
            }
            set {
                this.payment_dateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool payment_dateSpecified {
            get {
                return this.payment_dateSpecifiedField;
            }
            set {
                this.payment_dateSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal rebate_percentage {
            get {
                return this.rebate_percentageField;
            }
            set {
                this.rebate_percentageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool rebate_percentageSpecified {
            get {
                return this.rebate_percentageSpecifiedField;
            }
            set {
                this.rebate_percentageSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string rebate_base_amount {
            get {
                return this.rebate_base_amountField;
            }
            set {
                this.rebate_base_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal rebate_tax {
            get {
                return this.rebate_taxField;
            }
            set {
                this.rebate_taxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string rebate_tax_amount {
            get {
                return this.rebate_tax_amountField;
            }
            set {
                this.rebate_tax_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string rebate_amount {
            get {
                return this.rebate_amountField;
            }
            set {
                this.rebate_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class additional_info_header {
        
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
    
    /// <summary>
    /// One invoice item. In 5.0 an item has exactly one price line and at most one accounting line.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class invoice_item_list {
        
        private price_line_amount price_line_amountField;
        
        private accounting_info accounting_infoField;
        
        private string deliverynote_idField;
        
        private System.DateTime delivery_dateField;
        
        private bool delivery_dateSpecifiedField;
        
        private string product_idField;
        
        private string description_shortField;
        
        private string quantityField;
        
        private string order_unitField;
        
        private string net_product_priceField;
        
        private string gross_product_priceField;
        
        public price_line_amount price_line_amount {
            get {
                return this.price_line_amountField;
            }
            set {
                this.price_line_amountField = value;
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
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string deliverynote_id {
            get {
                return this.deliverynote_idField;
            }
            set {
                this.deliverynote_idField = value;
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
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool delivery_dateSpecified {
            get {
                return this.delivery_dateSpecifiedField;
            }
            set {
                this.delivery_dateSpecifiedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string product_id {
            get {
                return this.product_idField;
            }
            set {
                this.product_idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string description_short {
            get {
                return this.description_shortField;
            }
            set {
                this.description_shortField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string quantity {
            get {
                return this.quantityField;
            }
            set {
                this.quantityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string order_unit {
            get {
                return this.order_unitField;
            }
            set {
                this.order_unitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string net_product_price {
            get {
                return this.net_product_priceField;
            }
            set {
                this.net_product_priceField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string gross_product_price {
            get {
                return this.gross_product_priceField;
            }
            set {
                this.gross_product_priceField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class price_line_amount {
        
        private string net_price_line_amountField;
        
        private string gross_price_line_amountField;
        
        private string tax_amountField;
        
        private decimal taxField;
        
        private string currencyField;
        
        private string cause_of_tax_exemptionField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string net_price_line_amount {
            get {
                return this.net_price_line_amountField;
            }
            set {
                this.net_price_line_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string gross_price_line_amount {
            get {
                return this.gross_price_line_amountField;
            }
            set {
                this.gross_price_line_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string tax_amount {
            get {
                return this.tax_amountField;
            }
            set {
                this.tax_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal tax {
            get {
                return this.taxField;
            }
            set {
                this.taxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string cause_of_tax_exemption {
            get {
                return this.cause_of_tax_exemptionField;
            }
            set {
                this.cause_of_tax_exemptionField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class total_amount {
        
        private tax_line[] tax_lineField;
        
        private string net_total_amountField;
        
        private string total_amount_deductionsField;
        
        private string total_amount_additionsField;
        
        private string total_shipment_costsField;
        
        private string total_gross_amount_excluding_thirdparty_collectionField;
        
        private string total_gross_amount_including_thirdparty_collectionField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlElementAttribute("tax_line")]
        public tax_line[] tax_line {
            get {
                return this.tax_lineField;
            }
            set {
                this.tax_lineField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string net_total_amount {
            get {
                return this.net_total_amountField;
            }
            set {
                this.net_total_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string total_amount_deductions {
            get {
                return this.total_amount_deductionsField;
            }
            set {
                this.total_amount_deductionsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string total_amount_additions {
            get {
                return this.total_amount_additionsField;
            }
            set {
                this.total_amount_additionsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string total_shipment_costs {
            get {
                return this.total_shipment_costsField;
            }
            set {
                this.total_shipment_costsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute("total_gross_amount_excluding_third-party_collection")]
        public string total_gross_amount_excluding_thirdparty_collection {
            get {
                return this.total_gross_amount_excluding_thirdparty_collectionField;
            }
            set {
                this.total_gross_amount_excluding_thirdparty_collectionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute("total_gross_amount_including_third-party_collection")]
        public string total_gross_amount_including_thirdparty_collection {
            get {
                return this.total_gross_amount_including_thirdparty_collectionField;
            }
            set {
                this.total_gross_amount_including_thirdparty_collectionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class tax_line {
        
        private string net_price_line_amountField;
        
        private string gross_price_line_amountField;
        
        private decimal taxField;
        
        private string tax_amountField;
        
        private string currencyField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string net_price_line_amount {
            get {
                return this.net_price_line_amountField;
            }
            set {
                this.net_price_line_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string gross_price_line_amount {
            get {
                return this.gross_price_line_amountField;
            }
            set {
                this.gross_price_line_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public decimal tax {
            get {
                return this.taxField;
            }
            set {
                this.taxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string tax_amount {
            get {
                return this.tax_amountField;
            }
            set {
                this.tax_amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string currency {
            get {
                return this.currencyField;
            }
            set {
                this.currencyField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/invoice/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/invoice/v050", IsNullable=false)]
    public class additional_info_footer {
        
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
}
