namespace DatevCore.DatevCashLedger {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(cashLedger1))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(base1))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(accountsReceivableLedger1))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(accountsPayableLedger1))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    public partial class @base {
        
        private System.DateTime dateField;
        
        private string amountField;

        private decimal discountAmountField;

        private bool discountAmountFieldSpecified;
        
        private uint accountNoField;

        private bool accountNoFieldSpecified;
        
        private ushort buCodeField;

        private bool buCodeFieldSpecified;
        
        private decimal costAmountField;

        private bool costAmountFieldSpecified;
        
        private string costCategoryIdField;
        
        private string costCategoryId2Field;
        
        private decimal taxField;

        private bool taxFieldSpecified;
        
        private string informationField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime date {
            get {
                return this.dateField;
            }
            set {
                this.dateField = value;
            }
        }
        
        /// <remarks/>
        public string amount {
            get {
                return this.amountField;
            }
            set {
                this.amountField = value;
            }
        }
        
        /// <remarks/>
        public decimal discountAmount {
            get {
                return this.discountAmountField;
            }
            set {
                this.discountAmountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountAmountSpecified {
            get {
                return this.discountAmountFieldSpecified;
            }
            set {
                this.discountAmountFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public uint accountNo {
            get {
                return this.accountNoField;
            }
            set {
                this.accountNoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool accountNoSpecified {
            get {
                return this.accountNoFieldSpecified;
            }
            set {
                this.accountNoFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public ushort buCode {
            get {
                return this.buCodeField;
            }
            set {
                this.buCodeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool buCodeSpecified {
            get {
                return this.buCodeFieldSpecified;
            }
            set {
                this.buCodeFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal costAmount {
            get {
                return this.costAmountField;
            }
            set {
                this.costAmountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool costAmountSpecified {
            get {
                return this.costAmountFieldSpecified;
            }
            set {
                this.costAmountFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public string costCategoryId {
            get {
                return this.costCategoryIdField;
            }
            set {
                this.costCategoryIdField = value;
            }
        }
        
        /// <remarks/>
        public string costCategoryId2 {
            get {
                return this.costCategoryId2Field;
            }
            set {
                this.costCategoryId2Field = value;
            }
        }
        
        /// <remarks/>
        public decimal tax {
            get {
                return this.taxField;
            }
            set {
                this.taxField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool taxSpecified {
            get {
                return this.taxFieldSpecified;
            }
            set {
                this.taxFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public string information {
            get {
                return this.informationField;
            }
            set {
                this.informationField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="cashLedger", Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    public partial class cashLedger1 : @base {
        
        private string currencyCodeField;
        
        private string invoiceIdField;
        
        private string bookingTextField;
        
        public cashLedger1() {
            this.currencyCodeField = "EUR";
        }
        
        /// <remarks/>
        public string currencyCode {
            get {
                return this.currencyCodeField;
            }
            set {
                this.currencyCodeField = value;
            }
        }
        
        /// <remarks/>
        public string invoiceId {
            get {
                return this.invoiceIdField;
            }
            set {
                this.invoiceIdField = value;
            }
        }
        
        /// <remarks/>
        public string bookingText {
            get {
                return this.bookingTextField;
            }
            set {
                this.bookingTextField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(accountsReceivableLedger1))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(accountsPayableLedger1))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    public partial class base1 : @base {
        
        private string currencyCodeField;
        
        private string invoiceIdField;
        
        private string bookingTextField;
        
        private string partyIdField;
        
        private System.DateTime paidAtField;

        private bool paidAtFieldSpecified;
        
        private string internalInvoiceIdField;
        
        private string vatIdField;
        
        private decimal exchangeRateField;

        private bool exchangeRateFieldSpecified;
        
        private string bankCodeField;
        
        private string bankAccountField;
        
        private string bankCountryField;
        
        private string ibanField;
        
        private string swiftCodeField;
        
        private string accountNameField;
        
        private short paymentConditionsIdField;

        private bool paymentConditionsIdFieldSpecified;
        
        private decimal discountPercentageField;

        private bool discountPercentageFieldSpecified;
        
        private System.DateTime discountPaymentDateField;

        private bool discountPaymentDateFieldSpecified;
        
        private decimal discountAmount2Field;

        private bool discountAmount2FieldSpecified;
        
        private decimal discountPercentage2Field;

        private bool discountPercentage2FieldSpecified;
        
        private System.DateTime discountPaymentDate2Field;

        private bool discountPaymentDate2FieldSpecified;
        
        private System.DateTime dueDateField;

        private bool dueDateFieldSpecified;
        

        private uint bpAccountNoField;

        private bool bpAccountNoFieldSpecified;
        
        /// <remarks/>
        public string currencyCode {
            get {
                return this.currencyCodeField;
            }
            set {
                this.currencyCodeField = value;
            }
        }
        
        /// <remarks/>
        public string invoiceId {
            get {
                return this.invoiceIdField;
            }
            set {
                this.invoiceIdField = value;
            }
        }
        
        /// <remarks/>
        public string bookingText {
            get {
                return this.bookingTextField;
            }
            set {
                this.bookingTextField = value;
            }
        }
        
        /// <remarks/>
        public string partyId {
            get {
                return this.partyIdField;
            }
            set {
                this.partyIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime paidAt {
            get {
                return this.paidAtField;
            }
            set {
                this.paidAtField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool paidAtSpecified {
            get {
                return this.paidAtFieldSpecified;
            }
            set {
                this.paidAtFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public string internalInvoiceId {
            get {
                return this.internalInvoiceIdField;
            }
            set {
                this.internalInvoiceIdField = value;
            }
        }
        
        /// <remarks/>
        public string vatId {
            get {
                return this.vatIdField;
            }
            set {
                this.vatIdField = value;
            }
        }
        
        /// <remarks/>
        public decimal exchangeRate {
            get {
                return this.exchangeRateField;
            }
            set {
                this.exchangeRateField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool exchangeRateSpecified {
            get {
                return this.exchangeRateFieldSpecified;
            }
            set {
                this.exchangeRateFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public string bankCode {
            get {
                return this.bankCodeField;
            }
            set {
                this.bankCodeField = value;
            }
        }
        
        /// <remarks/>
        public string bankAccount {
            get {
                return this.bankAccountField;
            }
            set {
                this.bankAccountField = value;
            }
        }
        
        /// <remarks/>
        public string bankCountry {
            get {
                return this.bankCountryField;
            }
            set {
                this.bankCountryField = value;
            }
        }
        
        /// <remarks/>
        public string iban {
            get {
                return this.ibanField;
            }
            set {
                this.ibanField = value;
            }
        }
        
        /// <remarks/>
        public string swiftCode {
            get {
                return this.swiftCodeField;
            }
            set {
                this.swiftCodeField = value;
            }
        }
        
        /// <remarks/>
        public string accountName {
            get {
                return this.accountNameField;
            }
            set {
                this.accountNameField = value;
            }
        }
        
        /// <remarks/>
        public short paymentConditionsId {
            get {
                return this.paymentConditionsIdField;
            }
            set {
                this.paymentConditionsIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool paymentConditionsIdSpecified {
            get {
                return this.paymentConditionsIdFieldSpecified;
            }
            set {
                this.paymentConditionsIdFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal discountPercentage {
            get {
                return this.discountPercentageField;
            }
            set {
                this.discountPercentageField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountPercentageSpecified {
            get {
                return this.discountPercentageFieldSpecified;
            }
            set {
                this.discountPercentageFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime discountPaymentDate {
            get {
                return this.discountPaymentDateField;
            }
            set {
                this.discountPaymentDateField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountPaymentDateSpecified {
            get {
                return this.discountPaymentDateFieldSpecified;
            }
            set {
                this.discountPaymentDateFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal discountAmount2 {
            get {
                return this.discountAmount2Field;
            }
            set {
                this.discountAmount2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountAmount2Specified {
            get {
                return this.discountAmount2FieldSpecified;
            }
            set {
                this.discountAmount2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal discountPercentage2 {
            get {
                return this.discountPercentage2Field;
            }
            set {
                this.discountPercentage2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountPercentage2Specified {
            get {
                return this.discountPercentage2FieldSpecified;
            }
            set {
                this.discountPercentage2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime discountPaymentDate2 {
            get {
                return this.discountPaymentDate2Field;
            }
            set {
                this.discountPaymentDate2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool discountPaymentDate2Specified {
            get {
                return this.discountPaymentDate2FieldSpecified;
            }
            set {
                this.discountPaymentDate2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dueDate {
            get {
                return this.dueDateField;
            }
            set {
                this.dueDateField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dueDateSpecified {
            get {
                return this.dueDateFieldSpecified;
            }
            set {
                this.dueDateFieldSpecified = value;
            }
        }
        

        /// <remarks/>
        public uint bpAccountNo {
            get {
                return this.bpAccountNoField;
            }
            set {
                this.bpAccountNoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool bpAccountNoSpecified {
            get {
                return this.bpAccountNoFieldSpecified;
            }
            set {
                this.bpAccountNoFieldSpecified = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="accountsReceivableLedger", Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    public partial class accountsReceivableLedger1 : base1 {
        
        private string customerNameField;
        
        private string customerCityField;
        
        /// <remarks/>
        public string customerName {
            get {
                return this.customerNameField;
            }
            set {
                this.customerNameField = value;
            }
        }
        
        /// <remarks/>
        public string customerCity {
            get {
                return this.customerCityField;
            }
            set {
                this.customerCityField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="accountsPayableLedger", Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    public partial class accountsPayableLedger1 : base1 {
        
        private string supplierNameField;
        
        private string supplierCityField;
        
        /// <remarks/>
        public string supplierName {
            get {
                return this.supplierNameField;
            }
            set {
                this.supplierNameField = value;
            }
        }
        
        /// <remarks/>
        public string supplierCity {
            get {
                return this.supplierCityField;
            }
            set {
                this.supplierCityField = value;
            }
        }
    }
}
