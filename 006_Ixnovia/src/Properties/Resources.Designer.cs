//------------------------------------------------------------------------------
// Strongly typed access to Properties/Resources.resx: the messages of the factory.
//------------------------------------------------------------------------------

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties {
    using System;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Kontoname darf nicht leer und max. 40 Zeichen lang sein.
        /// </summary>
        internal static string AccountNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("AccountNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kontonummer muss zwischen 1 und 999999999 liegen.
        /// </summary>
        internal static string AccountNoSizeVWrongMessage {
            get {
                return ResourceManager.GetString("AccountNoSizeVWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Bankkontonummer darf nicht leer und max. 30 Zeichen lang....
        /// </summary>
        internal static string AccountNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("AccountNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Konto muss zwischen 1 und 999999999 liegen.
        /// </summary>
        internal static string AccountNoSizeWrongMessagex {
            get {
                return ResourceManager.GetString("AccountNoSizeWrongMessagex", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Konto muss zwischen 1 und 99999999 liegen.
        /// </summary>
        internal static string AccountWrongMessage {
            get {
                return ResourceManager.GetString("AccountWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn eine Kontierung angegeben wird, darf sie nicht null sei....
        /// </summary>
        internal static string AccountingNothingMessage {
            get {
                return ResourceManager.GetString("AccountingNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn Zusatzinfos übergeben werden, darf die Zusatzinfo bzw. ....
        /// </summary>
        internal static string AdditionalInfoNothingMessage {
            get {
                return ResourceManager.GetString("AdditionalInfoNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Inhalt der Zusatzinfo muss vorhanden sein und darf max. ....
        /// </summary>
        internal static string AdditionalInfoSizeWrongMessage {
            get {
                return ResourceManager.GetString("AdditionalInfoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Art der Zusatzinfo muss angegeben werden und darf max. 2....
        /// </summary>
        internal static string AdditionalInfoTypeSizeWrongMessage {
            get {
                return ResourceManager.GetString("AdditionalInfoTypeSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Straße und Hausnummer darf nicht leer und max. 41 Zeiche....
        /// </summary>
        internal static string AddressSizeWrongMessage {
            get {
                return ResourceManager.GetString("AddressSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Betrag darf nicht 0 sein.
        /// </summary>
        internal static string AmountSizeNoZeroMessage {
            get {
                return ResourceManager.GetString("AmountSizeNoZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Betrag darf höchstens 10 Stellen vor und 3 Stellen hinte....
        /// </summary>
        internal static string AmountSizeWrongMessage {
            get {
                return ResourceManager.GetString("AmountSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Beschreibung des Archivs darf nicht leer sein und max. 2....
        /// </summary>
        internal static string ArchiveSizeWrongMessage {
            get {
                return ResourceManager.GetString("ArchiveSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Artikelnummer muss genau 6 numerische Zeichen haben.
        /// </summary>
        internal static string ArticleNoSizeWrong {
            get {
                return ResourceManager.GetString("ArticleNoSizeWrong", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die BIC entspricht keinem bekannten BIC-Format.
        /// </summary>
        internal static string BICFormatWrongMessage {
            get {
                return ResourceManager.GetString("BICFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn Bankinformationen angegeben werden, muss die Liste mind....
        /// </summary>
        internal static string BankInfoSizeWrongMessage {
            get {
                return ResourceManager.GetString("BankInfoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name der Bank muss angegeben werden und darf max. 27 Zei....
        /// </summary>
        internal static string BankNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("BankNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Bankkontonummer darf nicht leer und max. 30 Zeichen lang....
        /// </summary>
        internal static string BankingAccountSizeWrongMessage {
            get {
                return ResourceManager.GetString("BankingAccountSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die BLZ muss aus numerischen Zeichen bestehen. Sie darf max.
        /// </summary>
        internal static string BankingCodeFormatWrongMessage {
            get {
                return ResourceManager.GetString("BankingCodeFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to 1 entspricht der Verarbeitung 'Buchungsrelevant'.
        /// </summary>
        internal static string BookingRelevantMessage {
            get {
                return ResourceManager.GetString("BookingRelevantMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Buchungstext muss angegeben werden und darf max. 60 Zeic....
        /// </summary>
        internal static string BookingTextSizeWrongMessage {
            get {
                return ResourceManager.GetString("BookingTextSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kontonummer des Geschäftspartners muss zwischen 10000 un....
        /// </summary>
        internal static string BpAccountNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("BpAccountNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Buchungsschlüssel muss zwischen 0 und 999 liegen.
        /// </summary>
        internal static string BuCodeSizeWrongMessage {
            get {
                return ResourceManager.GetString("BuCodeSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kassenbezeichnung darf nicht leer und max. 40 Zeichen la....
        /// </summary>
        internal static string CashLedgerSizeWrongMessage {
            get {
                return ResourceManager.GetString("CashLedgerSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Begründung zur Steuerbefreiung darf nicht leer und max. ....
        /// </summary>
        internal static string CauseOfTaxExemptionSizeWrongMessage {
            get {
                return ResourceManager.GetString("CauseOfTaxExemptionSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Ortsname muss angegeben werden und darf nicht länger als....
        /// </summary>
        internal static string CitySizeWrongMessage {
            get {
                return ResourceManager.GetString("CitySizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Mandantennummer muss zwischen 0 und 99999 liegen.
        /// </summary>
        internal static string ClientNoWrongMessage {
            get {
                return ResourceManager.GetString("ClientNoWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kostenmenge darf nicht 0 sein.
        /// </summary>
        internal static string CostAmountNoZeroMessage {
            get {
                return ResourceManager.GetString("CostAmountNoZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kostenmenge darf höchstens 12 Stellen vor und 4 Stellen ....
        /// </summary>
        internal static string CostAmountSizeWrongMessage {
            get {
                return ResourceManager.GetString("CostAmountSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kostenstelle darf nicht leer und max. 36 Zeichen lang se....
        /// </summary>
        internal static string CostCenterSizeWrongMessage {
            get {
                return ResourceManager.GetString("CostCenterSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Kostenträger darf nicht leer und max. 36 Zeichen lang se....
        /// </summary>
        internal static string CostUnitSizeWrongMessage {
            get {
                return ResourceManager.GetString("CostUnitSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kreditorennummer muss zwischen 70000 und 999999999 liege....
        /// </summary>
        internal static string CreditorNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("CreditorNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name bzw. Ort des Kunden darf nicht leer und max. 50 bzw....
        /// </summary>
        internal static string CustomerCitySizeWrongMessage {
            get {
                return ResourceManager.GetString("CustomerCitySizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Datev-Beraternummer muss zwischen 1000 und 9999999 liege....
        /// </summary>
        internal static string DatevConsultantNoWrongMessage {
            get {
                return ResourceManager.GetString("DatevConsultantNoWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Debitorennummer muss zwischen 10000 und 699999999 liegen....
        /// </summary>
        internal static string DebtNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("DebtNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Lieferscheinnummer darf nicht leer und max. 40 Zeichen l....
        /// </summary>
        internal static string DeliveryNoteIDSizeWrongMessage {
            get {
                return ResourceManager.GetString("DeliveryNoteIDSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn der Lieferungsempfänger angegeben wird, darf er nicht n....
        /// </summary>
        internal static string DeliveryPartyNothingMessage {
            get {
                return ResourceManager.GetString("DeliveryPartyNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn der abweichende Lieferungsempfänger angegeben wird, dar....
        /// </summary>
        internal static string DeliveryRecipientNothingMessage {
            get {
                return ResourceManager.GetString("DeliveryRecipientNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Artikelbeschreibung muss angegeben werden und darf max. ....
        /// </summary>
        internal static string DescriptionSizeWrongMessage {
            get {
                return ResourceManager.GetString("DescriptionSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Skontobetrag darf höchstens 8 Stellen vor und 2 Stellen ....
        /// </summary>
        internal static string DiscountAmountSizeWrongMessage {
            get {
                return ResourceManager.GetString("DiscountAmountSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Objekt Document muss übergeben werden. Es darf nicht nul....
        /// </summary>
        internal static string DocumentNotFoundMessage {
            get {
                return ResourceManager.GetString("DocumentNotFoundMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Für die Signatur-Info eInvoice muss ein Enum aus eInvoiceVal....
        /// </summary>
        internal static string EnumFromEinvoiceMessage {
            get {
                return ResourceManager.GetString("EnumFromEinvoiceMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Wechselkurs darf nicht 0 sein.
        /// </summary>
        internal static string ExchangeRateNoZeroMessage {
            get {
                return ResourceManager.GetString("ExchangeRateNoZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Wechselkurs darf höchstens 4 Stellen vor und 6 Stellen h....
        /// </summary>
        internal static string ExchangeRateSizeWrongMessage {
            get {
                return ResourceManager.GetString("ExchangeRateSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Faxnummer darf nicht leer und max. 20 Zeichen lang sein.
        /// </summary>
        internal static string FaxNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("FaxNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss ein Dateiname angegeben werden.
        /// </summary>
        internal static string FileNameRequiredMessage {
            get {
                return ResourceManager.GetString("FileNameRequiredMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Dateiname muss angegeben werden und darf max. 255 Zeiche....
        /// </summary>
        internal static string FileNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("FileNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Belegbild darf nicht null sein.
        /// </summary>
        internal static string FileNothingMessage {
            get {
                return ResourceManager.GetString("FileNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die globale Lokationsnummer muss zwischen 0 und 999999999999....
        /// </summary>
        internal static string GLNSizeWrongMessage {
            get {
                return ResourceManager.GetString("GLNSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kopfdaten müssen angegeben werden. Die HeaderInfo darf a....
        /// </summary>
        internal static string HeaderNothingMessage {
            get {
                return ResourceManager.GetString("HeaderNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Bezeichnung der Hierarchieebene muss angegeben werden un....
        /// </summary>
        internal static string HierarchyLevelNameWrongMessage {
            get {
                return ResourceManager.GetString("HierarchyLevelNameWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Wert der Hierarchieebene muss zwischen 1 und 99 liegen.
        /// </summary>
        internal static string HierarchyLevelValueWrongMessage {
            get {
                return ResourceManager.GetString("HierarchyLevelValueWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die IBAN entspricht keinem bekannten IBAN-Format.
        /// </summary>
        internal static string IBANFormatWrongMessage {
            get {
                return ResourceManager.GetString("IBANFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Nachricht muss mind. 1 Zeichen und max. 120 Zeichen lang....
        /// </summary>
        internal static string InformationSizeWrongMessage {
            get {
                return ResourceManager.GetString("InformationSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Summe der Beträge der Rechnungsposten ({0}) weicht mehr ....
        /// </summary>
        internal static string InvoiceItemSumMessage {
            get {
                return ResourceManager.GetString("InvoiceItemSumMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Gesamtbruttobetrag eines Rechnungspostens muss entweder ....
        /// </summary>
        internal static string InvoiceItemsAccountMessage {
            get {
                return ResourceManager.GetString("InvoiceItemsAccountMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss mindestens ein Invoice-Objekt in der Liste sein.
        /// </summary>
        internal static string InvoiceListMessage {
            get {
                return ResourceManager.GetString("InvoiceListMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Bei einer Eingangsrechnung darf für den Rechnungsempfänger k....
        /// </summary>
        internal static string InvoicePartyAccountNoMessage {
            get {
                return ResourceManager.GetString("InvoicePartyAccountNoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn der abweichende Rechnungsempfänger angegeben wird, darf....
        /// </summary>
        internal static string InvoiceRecipientNothingMessage {
            get {
                return ResourceManager.GetString("InvoiceRecipientNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Unbekannte Rechnungsart: .
        /// </summary>
        internal static string InvoiceTypeInvalidMessage {
            get {
                return ResourceManager.GetString("InvoiceTypeInvalidMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Art der Rechnung darf nicht None sein.
        /// </summary>
        internal static string InvoiceTypeNoneMessage {
            get {
                return ResourceManager.GetString("InvoiceTypeNoneMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die E-Mail Adresse ist ungültig. Sie entspricht nicht dem ty....
        /// </summary>
        internal static string MailFormatWrongMessage {
            get {
                return ResourceManager.GetString("MailFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Mandantenname darf nicht leer sein und darf max. 36 Zeic....
        /// </summary>
        internal static string MandateNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("MandateNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn die ProcessID gesetzt werden soll, darf nur 1 oder 2 an....
        /// </summary>
        internal static string MoreThanOneProcessIDMessage {
            get {
                return ResourceManager.GetString("MoreThanOneProcessIDMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name muss angegeben werden und darf nicht länger als 50 ....
        /// </summary>
        internal static string NameWrongSizeMessage {
            get {
                return ResourceManager.GetString("NameWrongSizeMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Entweder das Konto oder die Kassenbezeichnung müssen korrekt....
        /// </summary>
        internal static string NoAccountMessage {
            get {
                return ResourceManager.GetString("NoAccountMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn Kontierungen angegeben werden, muss die Liste mind. ein....
        /// </summary>
        internal static string NoAccountingInfoMessage {
            get {
                return ResourceManager.GetString("NoAccountingInfoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste muss mindestens eine Zusatzinfo enthalten.
        /// </summary>
        internal static string NoAdditionalInfoMessage {
            get {
                return ResourceManager.GetString("NoAdditionalInfoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste mit den CashLedger-Objekten darf nicht null und ni....
        /// </summary>
        internal static string NoCashLedegerItemsMessage {
            get {
                return ResourceManager.GetString("NoCashLedegerItemsMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Art des rechnungsändernden Postens muss angegeben werden....
        /// </summary>
        internal static string NoChangingItemTypeMessage {
            get {
                return ResourceManager.GetString("NoChangingItemTypeMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Geben Sie ein gültiges Verzeichnis an.
        /// </summary>
        internal static string NoDirectoryMessage {
            get {
                return ResourceManager.GetString("NoDirectoryMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste mit den Belegbildern muss mindestens einen Eintrag....
        /// </summary>
        internal static string NoFilesMessage {
            get {
                return ResourceManager.GetString("NoFilesMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Fußdaten müssen angegeben werden. Die FooterInfo darf al....
        /// </summary>
        internal static string NoFooterInfoMessage {
            get {
                return ResourceManager.GetString("NoFooterInfoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn die Infos zur Signatur gesetzt werden, muss mind. eine ....
        /// </summary>
        internal static string NoInformationGivenMessage {
            get {
                return ResourceManager.GetString("NoInformationGivenMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss mind. ein Rechnungsposten angegeben werden.
        /// </summary>
        internal static string NoInvoiceItemMessage {
            get {
                return ResourceManager.GetString("NoInvoiceItemMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste mit den Invoice-Objekten wurde entweder gar nicht ....
        /// </summary>
        internal static string NoInvoiceListMessage {
            get {
                return ResourceManager.GetString("NoInvoiceListMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Rechnungsempfänger (InvoiceParty) muss angegeben werden.
        /// </summary>
        internal static string NoInvoicePartyMessage {
            get {
                return ResourceManager.GetString("NoInvoicePartyMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Für den Rechnungsempfänger (InvoiceParty) muss die USt-ID od....
        /// </summary>
        internal static string NoInvoicePartyTaxNoMessage {
            get {
                return ResourceManager.GetString("NoInvoicePartyTaxNoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Art der Rechnung muss angegeben werden. Sie darf nicht N....
        /// </summary>
        internal static string NoInvoiceTypeMessage {
            get {
                return ResourceManager.GetString("NoInvoiceTypeMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste mit den Ledger-Objekten wurde entweder gar nicht o....
        /// </summary>
        internal static string NoLedgerObjectsMessage {
            get {
                return ResourceManager.GetString("NoLedgerObjectsMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Info über den Ersteller der elektronischen Daten darf ni....
        /// </summary>
        internal static string NoOriginatorMessage {
            get {
                return ResourceManager.GetString("NoOriginatorMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste muss mindestens eine Zahlungsbedingung enthalten.
        /// </summary>
        internal static string NoPaymentConditionMessage {
            get {
                return ResourceManager.GetString("NoPaymentConditionMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss mindestens ein Postenbetrag vorhanden sein.
        /// </summary>
        internal static string NoPriceLineAmountsMessage {
            get {
                return ResourceManager.GetString("NoPriceLineAmountsMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Rechnungsaussteller (SupplierParty) muss angegeben werde....
        /// </summary>
        internal static string NoSupplierPartyMessage {
            get {
                return ResourceManager.GetString("NoSupplierPartyMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Für den Rechnungsaussteller (SupplierParty) muss die USt-ID ....
        /// </summary>
        internal static string NoSupplierPartyTaxNoMessage {
            get {
                return ResourceManager.GetString("NoSupplierPartyTaxNoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Zielverzeichnis wurde nicht angegeben. Geben Sie ein gül....
        /// </summary>
        internal static string NoTargetDirectoryMessage {
            get {
                return ResourceManager.GetString("NoTargetDirectoryMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss mind. eine Steuersatz-Zeile angegeben werden.
        /// </summary>
        internal static string NoTaxLineMessage {
            get {
                return ResourceManager.GetString("NoTaxLineMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Es muss mind. ein Gesamtbetrag übergeben werden.
        /// </summary>
        internal static string NoTotalAmountMessage {
            get {
                return ResourceManager.GetString("NoTotalAmountMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Arbeitsverzeichnis wurde nicht angegeben. Geben Sie ein ....
        /// </summary>
        internal static string NoWorkDirectoryMessage {
            get {
                return ResourceManager.GetString("NoWorkDirectoryMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name für das zu erstellende Zip-Archiv muss angegeben we....
        /// </summary>
        internal static string NoZipFoundMessage {
            get {
                return ResourceManager.GetString("NoZipFoundMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste muss mindestens ein Ledger-Objekt enthalten.
        /// </summary>
        internal static string OneLedgerObjectMessage {
            get {
                return ResourceManager.GetString("OneLedgerObjectMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn die ProcessID gesetzt werden soll, darf nur 1 oder 2 an....
        /// </summary>
        internal static string OnlyOneProcessIdMessage {
            get {
                return ResourceManager.GetString("OnlyOneProcessIdMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Mengeneinheit darf nicht leer und max. 40 Zeichen lang s....
        /// </summary>
        internal static string OrderUnitSizeWrongMessage {
            get {
                return ResourceManager.GetString("OrderUnitSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Kundennummer darf nicht leer und max. 15 Zeichen lang se....
        /// </summary>
        internal static string PartyIdSizeWrongMessage {
            get {
                return ResourceManager.GetString("PartyIdSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Text der Zahlungsbedingung muss angegeben werden und dar....
        /// </summary>
        internal static string PaymentConditionSizeWrongMessage {
            get {
                return ResourceManager.GetString("PaymentConditionSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die ZahlungsbedingungsID muss zwischen 10 und 999 liegen.
        /// </summary>
        internal static string PaymentConditionsIDSizeWrongMessage {
            get {
                return ResourceManager.GetString("PaymentConditionsIDSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Positionsnummer muss größer 0 sein.
        /// </summary>
        internal static string PositionNoZeroMessage {
            get {
                return ResourceManager.GetString("PositionNoZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Postleitzahl muss angegeben werden und darf nicht länger....
        /// </summary>
        internal static string PostCodeSizeWrongMessage {
            get {
                return ResourceManager.GetString("PostCodeSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Postfach darf nicht leer und max. 10 Zeichen lang sein.
        /// </summary>
        internal static string PostOfficeBoxSizeWrongMessage {
            get {
                return ResourceManager.GetString("PostOfficeBoxSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Beträge des aktuellen Postens haben nicht das gleiche Vo....
        /// </summary>
        internal static string PriceLineAmountsAlgebraicSignsWrongMessage {
            get {
                return ResourceManager.GetString("PriceLineAmountsAlgebraicSignsWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Artikelnummer darf nicht leer und max. 40 Zeichen lang s....
        /// </summary>
        internal static string ProductIdSizeWrongMessage {
            get {
                return ResourceManager.GetString("ProductIdSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Mengenangabe darf höchstens 7 Stellen vor und 2 Stellen ....
        /// </summary>
        internal static string QuantitySizeWrongMessage {
            get {
                return ResourceManager.GetString("QuantitySizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Mengenangabe darf nicht 0 sein.
        /// </summary>
        internal static string QuantityZeroMessage {
            get {
                return ResourceManager.GetString("QuantityZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Liste mit den Ablagestrukturen darf weder null noch leer....
        /// </summary>
        internal static string RepositoryListWrongSizeMessage {
            get {
                return ResourceManager.GetString("RepositoryListWrongSizeMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Skonto darf höchstens insgesamt 4 Stellen und davon 2 Stelle....
        /// </summary>
        internal static string ScontoSizeWrongMessage {
            get {
                return ResourceManager.GetString("ScontoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Für die Signatur-Info signatureFile darf keine Zahl und kein....
        /// </summary>
        internal static string SignatureFileWrongMessage {
            get {
                return ResourceManager.GetString("SignatureFileWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Für die Signatur-Info signatureType muss ein Enum aus signat....
        /// </summary>
        internal static string SignatureTypeWrongMessage {
            get {
                return ResourceManager.GetString("SignatureTypeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Ort des Lieferanten darf nicht leer und max. 30 Zeichen ....
        /// </summary>
        internal static string SupplierCitySizeWrongMessage {
            get {
                return ResourceManager.GetString("SupplierCitySizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name des Lieferanten darf nicht leer und max. 50 Zeichen....
        /// </summary>
        internal static string SupplierNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("SupplierNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Bei einer Ausgangsrechnung darf für den Rechnungsaussteller ....
        /// </summary>
        internal static string SupplierPartyAccountNoMessage {
            get {
                return ResourceManager.GetString("SupplierPartyAccountNoMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wenn der abweichende Rechnungsaussteller angegeben wird, dar....
        /// </summary>
        internal static string SupplierRecipientNothingMessage {
            get {
                return ResourceManager.GetString("SupplierRecipientNothingMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die BIC entspricht keinem bekannten BIC-Format.
        /// </summary>
        internal static string SwiftCodeFormatWrongMessage {
            get {
                return ResourceManager.GetString("SwiftCodeFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das angegebene Zielverzeichnis existiert nicht: .
        /// </summary>
        internal static string TargetDirectoryInvalidMessage {
            get {
                return ResourceManager.GetString("TargetDirectoryInvalidMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Steuernummer darf nicht leer und max. 20 Zeichen lang se....
        /// </summary>
        internal static string TaxNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("TaxNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Steuersatz darf nicht 0 sein.
        /// </summary>
        internal static string TaxRateNoZeroMessage {
            get {
                return ResourceManager.GetString("TaxRateNoZeroMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Steuersatz darf höchstens 3 Stellen vor und 2 Stellen hi....
        /// </summary>
        internal static string TaxRateSizeWrongMessage {
            get {
                return ResourceManager.GetString("TaxRateSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Telefonnummer darf nicht leer und max. 20 Zeichen lang s....
        /// </summary>
        internal static string TelephoneNoSizeWrongMessage {
            get {
                return ResourceManager.GetString("TelephoneNoSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die USt-ID ist ungültig. Sie entspricht keinem bekannten USt....
        /// </summary>
        internal static string UstIdFormatWrongMessage {
            get {
                return ResourceManager.GetString("UstIdFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Betrag darf höchstens 10 Stellen vor und 2 Stellen hinte....
        /// </summary>
        internal static string ValidationAmountMessage {
            get {
                return ResourceManager.GetString("ValidationAmountMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Land muss als zweistelliges Länderkennzeichen in Großbuc....
        /// </summary>
        internal static string ValidationCountryMessage {
            get {
                return ResourceManager.GetString("ValidationCountryMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Währung muss als dreistelliger Währungscode in Großbuchs....
        /// </summary>
        internal static string ValidationCurrencyMessage {
            get {
                return ResourceManager.GetString("ValidationCurrencyMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das Datum muss angegeben werden und darf nicht vor dem 01.01....
        /// </summary>
        internal static string ValidationDateMessage {
            get {
                return ResourceManager.GetString("ValidationDateMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Rechnungsnummer muss angegeben werden und darf max. 36 Z....
        /// </summary>
        internal static string ValidationInvoiceIDMessage {
            get {
                return ResourceManager.GetString("ValidationInvoiceIDMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Prozentsatz muss zwischen 0 und 100 liegen und darf höch....
        /// </summary>
        internal static string ValidationPercentageMessage {
            get {
                return ResourceManager.GetString("ValidationPercentageMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Steuersatz muss zwischen 0 und 99,99 liegen und darf höc....
        /// </summary>
        internal static string ValidationTaxMessage {
            get {
                return ResourceManager.GetString("ValidationTaxMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die USt-ID ist ungültig. Sie entspricht keinem bekannten USt....
        /// </summary>
        internal static string VatIdFormatWrongMessage {
            get {
                return ResourceManager.GetString("VatIdFormatWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Die Version muss folgendem Schema entsprechen: JJ.M oder MM.
        /// </summary>
        internal static string VersionSchemeMessage {
            get {
                return ResourceManager.GetString("VersionSchemeMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Das angegebene Arbeitsverzeichnis existiert nicht: .
        /// </summary>
        internal static string WorkDirectoryInvalidMessage {
            get {
                return ResourceManager.GetString("WorkDirectoryInvalidMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Beim Erstellen der Datev-XML-Dateien ist ein Fehler aufgetre....
        /// </summary>
        internal static string XMLFileErrorMessage {
            get {
                return ResourceManager.GetString("XMLFileErrorMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Der Name für die XML-Datei darf nicht leer und max. 255 Zeic....
        /// </summary>
        internal static string XmlFileNameSizeWrongMessage {
            get {
                return ResourceManager.GetString("XmlFileNameSizeWrongMessage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Beim Zippen des Arbeitsverzeichnisses ist ein Fehler aufgetr....
        /// </summary>
        internal static string ZipErrorMessage {
            get {
                return ResourceManager.GetString("ZipErrorMessage", resourceCulture);
            }
        }
    }
}
