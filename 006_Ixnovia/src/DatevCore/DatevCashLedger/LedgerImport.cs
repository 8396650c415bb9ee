// DATEV ledger import format 5.0: the root and the consolidate element around the ledger
// entries of LedgerObjects.cs, with the members FactoryLedger sets.
namespace DatevCore.DatevCashLedger {
    
    /// <summary>
    /// Root of a cash ledger file (Kassenbuch_N.xml); the entries stand in its consolidate element.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://xml.datev.de/bedi/tps/ledger/v050", IsNullable=false)]
    public class LedgerImport {
        
        private LedgerImportConsolidate consolidateField;
        
        private string versionField;
        
        private string generator_infoField;
        
        private string generating_systemField;
        
        private string xml_dataField;
        
        public LedgerImportConsolidate consolidate {
            get {
                return this.consolidateField;
            }
            set {
                this.consolidateField = value;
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
    }
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://xml.datev.de/bedi/tps/ledger/v050")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class LedgerImportConsolidate {
        
        private @base[] itemsField;
        
        [System.Xml.Serialization.XmlElementAttribute("accountsPayableLedger", typeof(accountsPayableLedger1))]
        [System.Xml.Serialization.XmlElementAttribute("accountsReceivableLedger", typeof(accountsReceivableLedger1))]
        [System.Xml.Serialization.XmlElementAttribute("cashLedger", typeof(cashLedger1))]
        public @base[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
    }
}
