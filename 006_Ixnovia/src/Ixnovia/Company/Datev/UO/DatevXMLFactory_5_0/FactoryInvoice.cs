using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Serialization;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    using DatevXMLValidationFailedException = DatevXMLFactory.DatevXMLValidationFailedException;

    /// <summary>
    /// Stellt die Rechnung dar innerhalb einer XML Datei.
    /// </summary>
    public class FactoryInvoice
    {
        private const string XMLDATA = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug";
        private const string VERSION = "5.0";
        private const string DESCRIPTION = "DATEV Import invoices";

        List<FactoryFile> _files;
        FactoryFile _file;
        string _xMLFileName = "";
        AddressBase _invoiceRecipient;
        AddressBase _supplierRecipient;
        AddressBase _deliveryParty;
        AddressBase _deliveryRecipient;
        AccountingInfo _accounting;
        List<FactoryDocument.Level> _repository;
        int _processID = -1;

        internal InvoiceType InvoiceTypeProperty { get; } = InvoiceType.None;

        /// <summary>
        /// Erstellt eine neue Instanz der <see cref="FactoryInvoice"/> Klasse.
        /// </summary>
        /// <param name="invoiceType">Ausgangs- oder Eingangsrechnung.</param>
        /// <param name="headerInfo">Rechnungskopf.</param>
        /// <param name="footerInfo">Rechnungsfuß.</param>
        /// <param name="invoiceParty">Leistungs/Lieferanschrift.</param>
        /// <param name="supplierParty">Ausstellungs-/Versenderadresse.</param>
        /// <param name="invoiceItems">Rechnungspositionen.</param>
        /// <param name="compressBookings">Gleiche Buchungszeilen innerhalb der Rechnung zusammenfassen oder nicht.</param>
        public FactoryInvoice(InvoiceType invoiceType, HeaderInfo headerInfo, FooterInfo footerInfo, InvoiceParty invoiceParty, SupplierParty supplierParty, List<InvoiceItem> invoiceItems, bool compressBookings)
        {
            if (invoiceType == InvoiceType.None)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.InvoiceTypeNoneMessage);
            }
            if (headerInfo == null)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.HeaderNothingMessage);
            }
            if (invoiceItems == null || invoiceItems.Count == 0)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.NoInvoiceItemMessage);
            }

            //Pro Rechnung können mit Hilfe von Buchungsinformationen entweder alle Rechnungsposten oder keiner Sachkonten zugewiesen werden.
            List<InvoiceItem> invoiceItemsWithAccount = invoiceItems.Where(CurrentInvoiceItem => CurrentInvoiceItem.AccountingInfos != null && CurrentInvoiceItem.AccountingInfos.Count > 0).ToList();
            if (invoiceItemsWithAccount != null && invoiceItemsWithAccount.Count > 0 & invoiceItemsWithAccount.Count < invoiceItems.Count)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.InvoiceItemsAccountMessage);
            }
            if (invoiceParty == null)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.NoInvoicePartyMessage);
            }
            if (supplierParty == null)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.NoSupplierPartyMessage);
            }
            //Ist der Inhalt des Rechnungskopfes eine Gutschrift nach § 14 UStG muss die Umsatzsteuer-Identifikationsnummer des Rechnungsadressaten angegeben werden.
            //Wenn der Inhalt des Rechnungskopfes eine Gutschrift- / Rechnungskorrektur ist, muss der Rechnungsaussteller die Umsatzsteuer-Id oder Steuernummer angeben.
            switch (headerInfo.InvoiceTypeProperty)
            {
                case HeaderInfo.InvoiceType.Gutschrift_UStG_14:
                    if (invoiceParty.VatID == "" && invoiceParty.TaxNo == "")
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.NoInvoicePartyTaxNoMessage);
                    }
                    break;
                case HeaderInfo.InvoiceType.Gutschrift_Rechnungskorrektur:
                    if (supplierParty.VatID == "" && supplierParty.TaxNo == "")
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.NoSupplierPartyTaxNoMessage);
                    }
                    break;
            }
            switch (invoiceType)
            {
//Bei einer Eingangsrechnung ist auf dieser Rechnungsebene "kostenrechnung" nachkontierbar und "debkred" hingegen optional. (Im Prinzip immer wie Eingangsrechnung einer PartnerFibu-Rechnung.
                case InvoiceType.Incoming:
                    if (invoiceParty.AccountNo > -1)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.InvoicePartyAccountNoMessage);
                    }
                    break;
//Bei einer Ausgangsrechnung ist auf dieser Rechnungsebene “debkred” nachkontierbar und zusätzlich “kostenrechnung” optional, aber diese beiden Hauptzuordnungen schließen sich gegenseitig aus. (Im Prinzip immer wie FIBU-Ausgangsrechnung, wo die Kostenrechnung nachkontiert wird, wenn nicht Personenkonto direkt genutzt wurde.)
                case InvoiceType.Outgoing:
                    if (supplierParty.AccountNo > -1)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.SupplierPartyAccountNoMessage);
                    }
                    break;
            }

            InvoiceTypeProperty = invoiceType;
            HeaderInfoProperty = headerInfo;
            FooterInfoProperty = footerInfo ?? throw new DatevXMLValidationFailedException(Properties.Resources.NoFooterInfoMessage);
            InvoicePartyProperty = invoiceParty;
            SupplierPartyProperty = supplierParty;
            InvoiceItems = invoiceItems;
            CompressBookings = compressBookings;
        }

        /// <summary>
        /// Ruft den Rechnungskopf ab.
        /// </summary>
        public HeaderInfo HeaderInfoProperty { get; }
        /// <summary>
        /// Ruft den Rechnungsfuß ab.
        /// </summary>
        internal FooterInfo FooterInfoProperty { get; }
        /// <summary>
        /// Ruft die Leistungs-/Lieferanschrift ab.
        /// </summary>
        internal InvoiceParty InvoicePartyProperty { get; }
        /// <summary>
        /// Ruft die Ausstellungs-/Versenderanschrift ab.
        /// </summary>
        internal SupplierParty SupplierPartyProperty { get; }
        /// <summary>
        /// Ruft die Rechnungspositionen ab.
        /// </summary>
        public List<InvoiceItem> InvoiceItems { get; }
        /// <summary>
        /// Ruft ab ob Bewegungen auf dem selben Sachkonto komprimiert werden sollen oder nicht.
        /// </summary>
        internal bool CompressBookings { get; }
        /// <summary>
        /// Ruft den Namen der XML Datei des Faktura Moduls ab oder legt diesen fest.
        /// </summary>
        internal string XMLFileName
        {
            get { return _xMLFileName; }
            set
            {
                if (value == "" || value.Length > 255)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.XmlFileNameSizeWrongMessage);
                }
                _xMLFileName = value;
            }
        }
        /// <summary>
        /// Ruft die Informationen zur Fibu vom Buchungsstapel ab oder legt diese fest.
        /// </summary>
        public AccountingInfo Accounting
        {
            get { return _accounting; }
            set { _accounting = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.AccountingNothingMessage); }
        }
        /// <summary>
        /// Ruft eine Liste mit mehreren dem Beleg zugeordneten Dateien ab oder legt diese fest.
        /// </summary>
        public List<FactoryFile> Files
        {
            get { return _files; }
            set
            {
                if (value == null || value.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoFilesMessage);
                }
                _files = value;
            }
        }
        /// <summary>
        /// Ruft eine dem Beleg zugeordneten Datei ab oder legt diese fest.
        /// </summary>
        public FactoryFile File
        {
            get { return _file; }
            set
            {
                _file = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.FileNothingMessage);
                _files = new List<FactoryFile>();
                _files.Add(File);
            }
        }
        /// <summary>
        /// Ruft die Rechnungsempfängeradresse ab oder legt diese fest.
        /// </summary>
        public AddressBase InvoiceRecipientProperty
        {
            get { return _invoiceRecipient; }
            set { _invoiceRecipient = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.InvoiceRecipientNothingMessage); }
        }
        /// <summary>
        /// Ruft die Forderungssteller (Gutschrift-empfänger-) Adresse ab oder legt diese fest.
        /// </summary>
        public AddressBase SupplierRecipientProperty
        {
            get { return _supplierRecipient; }
            set { _supplierRecipient = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.SupplierRecipientNothingMessage); }
        }
        /// <summary>
        /// Ruft die Empfängeradresse (Warenempfänger-) Adresse ab oder legt diese fest.
        /// </summary>
        public AddressBase DeliveryPartyProperty
        {
            get { return _deliveryParty; }
            set { _deliveryParty = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.DeliveryPartyNothingMessage); }
        }
        /// <summary>
        /// Ruft die Senderadresse (Warenversender-) Adresse ab oder legt diese fest.
        /// </summary>
        public AddressBase DeliveryRecipientProperty
        {
            get { return _deliveryRecipient; }
            set { _deliveryRecipient = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.DeliveryRecipientNothingMessage); }
        }
        /// <summary>
        /// Ruft die ProcessID zur Verarbeitung der Belege in DATEV ab oder legt diese fest.
        /// </summary>
        public int ProcessID
        {
            get { return _processID; }
            set
            {
                if (value != 1 && value != 2)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.MoreThanOneProcessIDMessage + Environment.NewLine + Properties.Resources.BookingRelevantMessage);
                }
                _processID = value;
            }
        }
        /// <summary>
        /// Ruft die Liste des DATEV Archivstrukturdatei Ordnerebenen ab oder legt diese fest.
        /// </summary>
        public List<FactoryDocument.Level> Repository
        {
            get { return _repository; }
            set
            {
                if (value == null || value.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.RepositoryListWrongSizeMessage);
                }
                _repository = value;
            }
        }

        public enum InvoiceType
        {
            None = -1,
            Incoming = 0,
            Outgoing = 1
        }

        internal decimal WriteToDatevXML(string xmlDataFileName, string workingPath, FactoryDocument.GeneratingInfo generatingInfo)
        {
            DatevCore.DatevInvoice.invoice datevInvoice = null;

            XMLFileName = xmlDataFileName;
            datevInvoice = new DatevCore.DatevInvoice.invoice();
            datevInvoice.generator_info = generatingInfo.WholeGeneratingInfo;
            datevInvoice.generating_system = generatingInfo.WholeGeneratingSystemInfo;
            datevInvoice.version = VERSION;
            datevInvoice.xml_data = XMLDATA;
            datevInvoice.description = DESCRIPTION;
            datevInvoice.invoice_info = WriteInvoiceInfoToDatevXML();
            if (WriteAccountingInfoToDatevXML(Accounting) != null)
            {
                datevInvoice.accounting_info = WriteAccountingInfoToDatevXML(Accounting);
            }
            if (WriteDeliveryPeriodToDatevXML() != null)
            {
                datevInvoice.delivery_period = WriteDeliveryPeriodToDatevXML();
            }
            datevInvoice.invoice_party = WritePartyAddressToDatevXML(InvoicePartyProperty);
            datevInvoice.supplier_party = WritePartyAddressToDatevXML(SupplierPartyProperty);
            if (InvoiceRecipientProperty != null)
            {
                datevInvoice.invoice_recipient = WriteAddressToDatevXML(InvoiceRecipientProperty);
            }
            if (SupplierRecipientProperty != null)
            {
                datevInvoice.supplier_issuer = WriteAddressToDatevXML(SupplierRecipientProperty);
            }
            if (DeliveryPartyProperty != null)
            {
                datevInvoice.delivery_party = WriteAddressToDatevXML(DeliveryPartyProperty);
            }
            if (DeliveryRecipientProperty != null)
            {
                datevInvoice.delivery_recipient = WriteAddressToDatevXML(DeliveryRecipientProperty);
            }
            if (FooterInfoProperty.PaymentConditions != null)
            {
                datevInvoice.payment_conditions = WritePaymentConditionsToDatevXML().ToArray();
            }
            if (HeaderInfoProperty.AdditionalInfos != null && HeaderInfoProperty.AdditionalInfos.Count > 0)
            {
                datevInvoice.additional_info_header = WriteAdditionalHeaderInfoToDatevXML().ToArray();
            }
            datevInvoice.invoice_item_list = WriteItemListToDatevXML(CompressBookings).ToArray();
            datevInvoice.total_amount = WriteTotalAmountToDatevXML().FirstOrDefault();
            decimal invoiceAmount = CheckSum(datevInvoice.invoice_item_list.ToList(), new List<DatevCore.DatevInvoice.total_amount>() { datevInvoice.total_amount });

            if (FooterInfoProperty.AdditionalInfos != null && FooterInfoProperty.AdditionalInfos.Count > 0)
            {
                datevInvoice.additional_info_footer = WriteAdditionalFooterInfoToDatevXML().ToArray();
            }

            if (workingPath.EndsWith(@"\") || workingPath.EndsWith("/"))
            {
                workingPath = workingPath.Substring(0, workingPath.Length - 1);
            }

            SerializeToXML(datevInvoice, workingPath + @"\" + xmlDataFileName);

            return invoiceAmount;
        }

        DatevCore.DatevInvoice.invoice_info WriteInvoiceInfoToDatevXML()
        {
            DatevCore.DatevInvoice.invoice_info invoiceInfo = new DatevCore.DatevInvoice.invoice_info();

            invoiceInfo.invoice_date = HeaderInfoProperty.InvoiceDate;
            invoiceInfo.invoice_type = HeaderInfoProperty.InvoiceTypeString;
            invoiceInfo.delivery_date = HeaderInfoProperty.DeliveryDate;
            invoiceInfo.invoice_id = HeaderInfoProperty.InvoiceNo;
            if (HeaderInfoProperty.Reference != "")
            {
                invoiceInfo.drawee_no = HeaderInfoProperty.Reference;
            }

            return invoiceInfo;
        }
        DatevCore.DatevInvoice.accounting_info WriteAccountingInfoToDatevXML(AccountingInfo currentAccounting)
        {
            DatevCore.DatevInvoice.accounting_info accountingInfo = null;

            if (currentAccounting != null)
            {
                accountingInfo = new DatevCore.DatevInvoice.accounting_info();
                accountingInfo.booking_text = currentAccounting.BookingText;

                //accounting_additional_info
                DatevCore.DatevInvoice.accounting_additional_info accountingAdditionalInfo = new DatevCore.DatevInvoice.accounting_additional_info();
                if (currentAccounting.AdditionalInfo != null)
                {
                    accountingAdditionalInfo.type = currentAccounting.AdditionalInfo.Type;
                    accountingAdditionalInfo.content = currentAccounting.AdditionalInfo.Content;
                    accountingInfo.accounting_additional_info = new DatevCore.DatevInvoice.accounting_additional_info[] { accountingAdditionalInfo };
                }

                if (currentAccounting.CostCenter != "")
                {
                    accountingInfo.cost_category_id = currentAccounting.CostCenter;
                }
                if (currentAccounting.CostUnit != "")
                {
                    accountingInfo.cost_category_id2 = currentAccounting.CostUnit;
                }
                if (currentAccounting.CostAmount > 0)
                {
                    accountingInfo.cost_amount = currentAccounting.CostAmount;
                    accountingInfo.cost_amountSpecified = true;
                }
                if (currentAccounting.Account > -1)
                {
                    accountingInfo.account_no = Convert.ToUInt32(currentAccounting.Account);
                    accountingInfo.account_noSpecified = true;
                }
                if (currentAccounting.ExchangeRate > 0)
                {
                    accountingInfo.exchange_rate = currentAccounting.ExchangeRate;
                    accountingInfo.exchange_rateSpecified = true;
                }
                if (currentAccounting.EUTaxRate > 0)
                {
                    accountingInfo.eu_tax_rate = currentAccounting.EUTaxRate;
                    accountingInfo.eu_tax_rateSpecified = true;
                }
                accountingInfo.bu_code = currentAccounting.BUCode;
                accountingInfo.bu_codeSpecified = true;
            }

            return accountingInfo;
        }
        DatevCore.DatevInvoice.delivery_period WriteDeliveryPeriodToDatevXML()
        {
            DatevCore.DatevInvoice.delivery_period deliveryPeriod = null;

            DateTime defaultDateTime = new DateTime();
            if (HeaderInfoProperty.DeliveryPeriodStartDate != defaultDateTime && HeaderInfoProperty.DeliveryPeriodEndDate != defaultDateTime)
            {
                deliveryPeriod = new DatevCore.DatevInvoice.delivery_period();
                deliveryPeriod.delivery_date_start = HeaderInfoProperty.DeliveryPeriodStartDate;
                deliveryPeriod.delivery_date_end = HeaderInfoProperty.DeliveryPeriodEndDate;
            }

            return deliveryPeriod;
        }
        DatevCore.DatevInvoice.invoice_issuer WritePartyAddressToDatevXML(AddressBase partyAddress)
        {
            DatevCore.DatevInvoice.invoice_issuer invoiceIssuer = null;

            invoiceIssuer = new DatevCore.DatevInvoice.invoice_issuer();
            invoiceIssuer = WriteAddressToDatevXML(partyAddress);
            var accountNoProperty = partyAddress.GetType().GetProperty("AccountNo", System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Static);
            if (accountNoProperty != null && Convert.ToInt32(accountNoProperty.GetValue(partyAddress)) > -1)
            {
                DatevCore.DatevInvoice.booking_info_bp bookingInfoBp = new DatevCore.DatevInvoice.booking_info_bp();
                bookingInfoBp.bp_account_no = Convert.ToUInt32(accountNoProperty.GetValue(partyAddress));
                invoiceIssuer.booking_info_bp = bookingInfoBp;
            }

            return invoiceIssuer;
        }
        DatevCore.DatevInvoice.invoice_issuer WriteAddressToDatevXML(AddressBase address)
        {
            DatevCore.DatevInvoice.invoice_issuer invoiceIssuer = null;

            if (address != null)
            {
                invoiceIssuer = new DatevCore.DatevInvoice.invoice_issuer();
                if (address.VatID != "")
                {
                    invoiceIssuer.vat_id = address.VatID;
                }
                if (address.TaxNo != "")
                {
                    invoiceIssuer.tax_no = address.TaxNo;
                }

                DatevCore.DatevInvoice.address datevAddress = new DatevCore.DatevInvoice.address();
                datevAddress.name = address.Name;
                datevAddress.zip = address.Zip;
                datevAddress.city = address.City;
                if (address.Street != "")
                {
                    datevAddress.street = address.Street;
                }
                if (address.BoxNo != "")
                {
                    datevAddress.boxno = address.BoxNo;
                }
                if (address.Country != "")
                {
                    datevAddress.country = address.Country;
                }
                if (address.Phone != "")
                {
                    datevAddress.phone = address.Phone;
                }
                if (address.Fax != "")
                {
                    datevAddress.fax = address.Fax;
                }
                if (address.Email != "")
                {
                    datevAddress.email = address.Email;
                }
                if (address.GLN > -1)
                {
                    datevAddress.gln = address.GLN;
                    datevAddress.glnSpecified = true;
                }
                if (address.PartyID != "")
                {
                    datevAddress.party_id = address.PartyID;
                }
                invoiceIssuer.address = datevAddress;

                if (address.BankInfos != null && address.BankInfos.Count > 0)
                {
                    List<DatevCore.DatevInvoice.account> accounts = WriteBankInfosToDatevXML(address);
                    invoiceIssuer.account = accounts.ToArray();
                }
            }

            return invoiceIssuer;
        }
        List<DatevCore.DatevInvoice.account> WriteBankInfosToDatevXML(AddressBase address)
        {
            List<DatevCore.DatevInvoice.account> accounts = new List<DatevCore.DatevInvoice.account>();

            foreach (BankInfo bankInfo in address.BankInfos)
            {
                DatevCore.DatevInvoice.account account = new DatevCore.DatevInvoice.account();
                account.bank_name = bankInfo.Name;
                if (bankInfo.Account != "")
                {
                    account.bank_account = bankInfo.Account;
                }
                if (bankInfo.Code != "")
                {
                    account.bank_code = bankInfo.Code;
                }
                if (bankInfo.Country != "")
                {
                    account.bank_country = bankInfo.Country;
                }
                if (bankInfo.IBAN != "")
                {
                    account.iban = bankInfo.IBAN;
                }
                if (bankInfo.SwiftCode != "")
                {
                    account.swiftcode = bankInfo.SwiftCode;
                }
                accounts.Add(account);
            }

            return accounts;
        }
        List<DatevCore.DatevInvoice.payment_conditions> WritePaymentConditionsToDatevXML()
        {
            List<DatevCore.DatevInvoice.payment_conditions> paymentConditions = new List<DatevCore.DatevInvoice.payment_conditions>();
            DateTime defaultDateTime = new DateTime();

            if (FooterInfoProperty.PaymentConditions != null && FooterInfoProperty.PaymentConditions.Count > 0)
            {
                foreach (PaymentCondition paymentCondition in FooterInfoProperty.PaymentConditions)
                {
                    DatevCore.DatevInvoice.payment_conditions datevPaymentConditions = new DatevCore.DatevInvoice.payment_conditions();
                    datevPaymentConditions.payment_conditions_text = paymentCondition.PaymentConditionsText;
                    if (paymentCondition.DueDate != defaultDateTime)
                    {
                        datevPaymentConditions.due_date = paymentCondition.DueDate;
                        datevPaymentConditions.due_dateSpecified = true;
                    }
                    if (paymentCondition.TimeOfPayment != defaultDateTime)
                    {
                        datevPaymentConditions.time_of_payment = paymentCondition.TimeOfPayment;
                        datevPaymentConditions.time_of_paymentSpecified = true;
                    }
                    if (paymentCondition.AmountOfPayment > 0)
                    {
                        datevPaymentConditions.amount_of_payment = paymentCondition.AmountOfPayment.ToString("0.00").Replace(",", ".");
                    }
                    if (paymentCondition.TimeOfPartPayment != defaultDateTime)
                    {
                        datevPaymentConditions.time_of_part_payment = paymentCondition.TimeOfPartPayment;
                        datevPaymentConditions.time_of_part_paymentSpecified = true;
                    }
                    if (paymentCondition.AmountOfPartPayment > 0)
                    {
                        datevPaymentConditions.amount_of_part_payment = paymentCondition.AmountOfPartPayment.ToString("0.00").Replace(",", ".");
                    }
                    if (paymentCondition.PaymentConditionsID > 0)
                    {
                        datevPaymentConditions.payment_conditions_id = paymentCondition.PaymentConditionsID;
                        datevPaymentConditions.payment_conditions_idSpecified = true;
                    }
                    datevPaymentConditions.payment_dunning_block = paymentCondition.DunningBlock;
                    datevPaymentConditions.payment_dunning_blockSpecified = true;
                    if (paymentCondition.Currency != "")
                    {
                        datevPaymentConditions.currency = paymentCondition.Currency;
                    }

                    //Umwandeln der rechnungsändernden Posten in Skonti, Rabatte, Boni in DatevInvoice Objekten.
                    WriteAmountChangingItemsToDatevXMLResult writeAmountChangingItemsToDatevXMLResult = WriteAmountChangingItemsToDatevXML(paymentCondition);
                    if (writeAmountChangingItemsToDatevXMLResult.Bonus != null && writeAmountChangingItemsToDatevXMLResult.Bonus.Count > 0)
                    {
                        datevPaymentConditions.bonus = writeAmountChangingItemsToDatevXMLResult.Bonus.ToArray();
                    }
                    if (writeAmountChangingItemsToDatevXMLResult.Discount != null && writeAmountChangingItemsToDatevXMLResult.Discount.Count > 0)
                    {
                        datevPaymentConditions.discount = writeAmountChangingItemsToDatevXMLResult.Discount.ToArray();
                    }
                    if (writeAmountChangingItemsToDatevXMLResult.Rebate != null && writeAmountChangingItemsToDatevXMLResult.Rebate.Count > 0)
                    {
                        datevPaymentConditions.rebate = writeAmountChangingItemsToDatevXMLResult.Rebate.ToArray();
                    }

                    paymentConditions.Add(datevPaymentConditions);
                }
            }

            return paymentConditions;
        }
        WriteAmountChangingItemsToDatevXMLResult WriteAmountChangingItemsToDatevXML(PaymentCondition paymentCondition)
        {
            WriteAmountChangingItemsToDatevXMLResult result = new WriteAmountChangingItemsToDatevXMLResult();
            result.Bonus = null;
            result.Discount = null;
            result.Rebate = null;
            List<InvoiceAmountChangingItem> bonusItems = null;
            List<InvoiceAmountChangingItem> discountItems = null;
            List<InvoiceAmountChangingItem> rebateItems = null;
            List<DatevCore.DatevInvoice.bonus> bonus = new List<DatevCore.DatevInvoice.bonus>();
            List<DatevCore.DatevInvoice.discount> discount = new List<DatevCore.DatevInvoice.discount>();
            List<DatevCore.DatevInvoice.rebate> rebate = new List<DatevCore.DatevInvoice.rebate>();
            DateTime defaultDateTime = new DateTime();

            if (paymentCondition.InvoiceAmountChangingItems != null)
            {
                bonusItems = paymentCondition.InvoiceAmountChangingItems.Where(CurrentItem => CurrentItem.ChangingItemTypeProperty == InvoiceAmountChangingItem.ChangingItemType.Bonus).ToList();
                discountItems = paymentCondition.InvoiceAmountChangingItems.Where(CurrentItem => CurrentItem.ChangingItemTypeProperty == InvoiceAmountChangingItem.ChangingItemType.Discount).ToList();
                rebateItems = paymentCondition.InvoiceAmountChangingItems.Where(CurrentItem => CurrentItem.ChangingItemTypeProperty == InvoiceAmountChangingItem.ChangingItemType.Rebate).ToList();
            }

            //Wandeln die Bonuselemente in Datev-Objekte um.
            if (bonusItems != null && bonusItems.Count > 0)
            {
                foreach (InvoiceAmountChangingItem bonusItem in bonusItems)
                {
                    DatevCore.DatevInvoice.bonus invoiceBonus = new DatevCore.DatevInvoice.bonus();
                    invoiceBonus.bonus_tax = bonusItem.Tax;
                    if (bonusItem.PaymentDate != defaultDateTime)
                    {
                        invoiceBonus.payment_date = bonusItem.PaymentDate;
                        invoiceBonus.payment_dateSpecified = true;
                    }
                    if (bonusItem.Percentage != 0)
                    {
                        invoiceBonus.bonus_percentage = bonusItem.Percentage;
                        invoiceBonus.bonus_percentageSpecified = true;
                    }
                    if (bonusItem.BaseAmount > 0)
                    {
                        invoiceBonus.bonus_base_amount = bonusItem.BaseAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (bonusItem.TaxAmount > 0)
                    {
                        invoiceBonus.bonus_tax_amount = bonusItem.TaxAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (bonusItem.Amount > 0)
                    {
                        invoiceBonus.bonus_amount = bonusItem.Amount.ToString("0.00").Replace(",", ".");
                    }
                    if (bonusItem.Currency != "")
                    {
                        invoiceBonus.currency = bonusItem.Currency;
                    }
                    bonus.Add(invoiceBonus);
                }
            }
            //Wandeln die Discountelemente in Datev-Objekte um.
            if (discountItems != null && discountItems.Count > 0)
            {
                foreach (InvoiceAmountChangingItem discountItem in discountItems)
                {
                    DatevCore.DatevInvoice.discount invoiceDiscount = new DatevCore.DatevInvoice.discount();
                    invoiceDiscount.discount_tax = discountItem.Tax;
                    if (discountItem.PaymentDate != defaultDateTime)
                    {
                        invoiceDiscount.payment_date = discountItem.PaymentDate;
                        invoiceDiscount.payment_dateSpecified = true;
                    }
                    if (discountItem.Percentage != 0)
                    {
                        invoiceDiscount.discount_percentage = discountItem.Percentage;
                        invoiceDiscount.discount_percentageSpecified = true;
                    }
                    if (discountItem.BaseAmount > 0)
                    {
                        invoiceDiscount.discount_base_amount = discountItem.BaseAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (discountItem.TaxAmount > 0)
                    {
                        invoiceDiscount.discount_tax_amount = discountItem.TaxAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (discountItem.Amount > 0)
                    {
                        invoiceDiscount.discount_amount = discountItem.Amount.ToString("0.00").Replace(",", ".");
                    }
                    if (discountItem.Currency != "")
                    {
                        invoiceDiscount.currency = discountItem.Currency;
                    }
                    discount.Add(invoiceDiscount);
                }
            }
            //Wandeln die Rebateelemente in Datev-Objekte um.
            if (rebateItems != null && rebateItems.Count > 0)
            {
                foreach (InvoiceAmountChangingItem rebateItem in rebateItems)
                {
                    DatevCore.DatevInvoice.rebate invoiceRebate = new DatevCore.DatevInvoice.rebate();
                    invoiceRebate.rebate_tax = rebateItem.Tax;
                    if (rebateItem.PaymentDate != defaultDateTime)
                    {
                        invoiceRebate.payment_date = rebateItem.PaymentDate;
                        invoiceRebate.payment_dateSpecified = true;
                    }
                    if (rebateItem.Percentage != 0)
                    {
                        invoiceRebate.rebate_percentage = rebateItem.Percentage;
                        invoiceRebate.rebate_percentageSpecified = true;
                    }
                    if (rebateItem.BaseAmount > 0)
                    {
                        invoiceRebate.rebate_base_amount = rebateItem.BaseAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (rebateItem.TaxAmount > 0)
                    {
                        invoiceRebate.rebate_tax_amount = rebateItem.TaxAmount.ToString("0.00").Replace(",", ".");
                    }
                    if (rebateItem.Amount > 0)
                    {
                        invoiceRebate.rebate_amount = rebateItem.Amount.ToString("0.00").Replace(",", ".");
                    }
                    if (rebateItem.Currency != "")
                    {
                        invoiceRebate.currency = rebateItem.Currency;
                    }
                    rebate.Add(invoiceRebate);
                }
            }

            result.Bonus = bonus;
            result.Discount = discount;
            result.Rebate = rebate;
            return result;
        }
        internal struct WriteAmountChangingItemsToDatevXMLResult
        {
            public List<DatevCore.DatevInvoice.bonus> Bonus;
            public List<DatevCore.DatevInvoice.discount> Discount;
            public List<DatevCore.DatevInvoice.rebate> Rebate;
        }
        List<DatevCore.DatevInvoice.additional_info_header> WriteAdditionalHeaderInfoToDatevXML()
        {
            List<DatevCore.DatevInvoice.additional_info_header> additionalHeaderInfos = new List<DatevCore.DatevInvoice.additional_info_header>();

            foreach (AdditionalInfo additionalInfo in HeaderInfoProperty.AdditionalInfos)
            {
                DatevCore.DatevInvoice.additional_info_header additionalHeaderInfo = new DatevCore.DatevInvoice.additional_info_header();
                additionalHeaderInfo.type = additionalInfo.Type;
                additionalHeaderInfo.content = additionalInfo.Content;
                additionalHeaderInfos.Add(additionalHeaderInfo);
            }

            return additionalHeaderInfos;
        }
        List<DatevCore.DatevInvoice.invoice_item_list> WriteItemListToDatevXML(bool compressBookings)
        {
            List<DatevCore.DatevInvoice.invoice_item_list> invoiceItemLists = new List<DatevCore.DatevInvoice.invoice_item_list>();

            if (!compressBookings)
            {
                //Jede Rechnungsposition bekommt eine eigene Buchungszeile
                foreach (InvoiceItem invoiceListItem in InvoiceItems)
                {
                    invoiceItemLists.Add(WriteInvoiceItem(invoiceListItem));
                }
            }
            else
            {
                Dictionary<List<AccountingInfo>, List<InvoiceItem>> compressedInvoiceItems = GetCompressedInvoiceItems();

                foreach (KeyValuePair<List<AccountingInfo>, List<InvoiceItem>> keyValuePair in compressedInvoiceItems)
                {
                    if (keyValuePair.Key == null || keyValuePair.Key.Count == 0)
                    {
                        foreach (InvoiceItem invoiceItem in keyValuePair.Value)
                        {
                            invoiceItemLists.Add(WriteInvoiceItem(invoiceItem));
                        }
                    }
                    if (keyValuePair.Key != null && keyValuePair.Key.Count > 0)
                    {
                        DatevCore.DatevInvoice.invoice_item_list descriptionInvoiceItemList = new DatevCore.DatevInvoice.invoice_item_list();
                        if (keyValuePair.Value.Count == 1)
                        {
                            descriptionInvoiceItemList.description_short = keyValuePair.Value[0].Description;
                        }
                        else
                        {
                            descriptionInvoiceItemList.description_short = "Verdichtete Posten";
                        }
                        decimal quantity = keyValuePair.Value.Sum(currentInvoiceItem => currentInvoiceItem.Quantity);
                        bool quantitySetByProgram = false;
                        if (quantity.Equals(Convert.ToDecimal(0.0)))
                        {
                            descriptionInvoiceItemList.quantity = "0.10";//Mengen " < 0.1" " (kleiner 0.1) sind hier unzulässig" -> Fakturawandler.exe fehlerfrei
                            quantitySetByProgram = true;
                        }
                        else
                        {
                            descriptionInvoiceItemList.quantity = quantity.ToString("0.00").Replace(",", ".");
                        }
                        List<PriceLineAmount> priceLineAmounts = new List<PriceLineAmount>();
                        PriceLineAmount densePriceLineAmounts = new PriceLineAmount(keyValuePair.Value[0].PriceLineAmounts[0].Tax);
                        densePriceLineAmounts.GrossAmount = keyValuePair.Value.Sum(currentInvoiceItem => currentInvoiceItem.PriceLineAmounts.Sum(currentPriceLine => currentPriceLine.GrossAmount));
                        priceLineAmounts.Add(densePriceLineAmounts);
                        descriptionInvoiceItemList.price_line_amount = WritePriceLineAmountToDatevXML(priceLineAmounts).FirstOrDefault();

                        List<DatevCore.DatevInvoice.accounting_info> accountingInfos = new List<DatevCore.DatevInvoice.accounting_info>();
                        foreach (AccountingInfo accountingInfo in keyValuePair.Key)
                        {
                            string amountString = AmountString(keyValuePair.Value);
                            string additionalInfoText = "Enthaltene Beträge:";
                            if (amountString.Length > (210 - additionalInfoText.Length))
                            {
                                additionalInfoText = amountString;
                            }
                            else
                            {
                                additionalInfoText = additionalInfoText + amountString;
                            }

                            //Eine Menge < 0,1 ist unzulässig, wird aber so (z.B. in einer früheren Version der Rechnung) verwendet.
                            if (quantitySetByProgram)
                            {
                                additionalInfoText = "Menge 0 auf 0,1 angepasst; " + additionalInfoText;
                            }

                            if (additionalInfoText.Length > 210)
                            {
                                additionalInfoText = additionalInfoText.Substring(0, 205) + "...";
                            }
                            accountingInfo.AdditionalInfo = new AdditionalInfo("Verdichtete Posten", additionalInfoText);
                            decimal accountingInfoCostAmount = keyValuePair.Value.Sum(currentInvoiceItem => currentInvoiceItem.AccountingInfos.Sum(currentAccountingInfo => currentAccountingInfo.CostAmount));
                            if (accountingInfoCostAmount > 0)
                            {
                                accountingInfo.CostAmount = accountingInfoCostAmount;
                            }
                            accountingInfos.Add(WriteAccountingInfoToDatevXML(accountingInfo));
                        }
                        descriptionInvoiceItemList.accounting_info = accountingInfos.FirstOrDefault();
                        invoiceItemLists.Add(descriptionInvoiceItemList);
                    }
                }
            }

            return invoiceItemLists;
        }
        Dictionary<List<AccountingInfo>, List<InvoiceItem>> GetCompressedInvoiceItems()
        {
            Dictionary<List<AccountingInfo>, List<InvoiceItem>> compressionDic = new Dictionary<List<AccountingInfo>, List<InvoiceItem>>();
            List<AccountingInfo> emptyAccountingInfo = new List<AccountingInfo>();

            foreach (InvoiceItem invoiceItem in InvoiceItems)
            {
                //Das Array der Buchungszeilen ist leer.
                if (invoiceItem.AccountingInfos == null)
                {
                    //AccountingInfos als key der Compressiondic ist leer.
                    if (compressionDic.ContainsKey(emptyAccountingInfo))
                    {
                        compressionDic[emptyAccountingInfo].Add(invoiceItem);
                    }
                    else
                    {
                        List<InvoiceItem> invoiceItems = new List<InvoiceItem>() { invoiceItem };
                        compressionDic.Add(emptyAccountingInfo, invoiceItems);
                    }
                }
                //Das Array der Buchungszeilen ist nicht leer.
                if (invoiceItem.AccountingInfos != null)
                {
                    bool accountingInfoFound = true;
                    List<List<AccountingInfo>> accountingInfoListsWithEqualCount = null;
                    //Bestimmung der Listen, die eventuell innerhalb des Dictionaries noch geprüft werden können.
                    List<List<AccountingInfo>> accountingInfosToCheck = GetAccountingInfosToCheck(compressionDic, emptyAccountingInfo, invoiceItem);
                    if (accountingInfosToCheck == null || accountingInfosToCheck.Count == 0)
                    {
                        accountingInfoFound = false;
                    }
                    //Nur die Listen innerhalb des Dictionary mit der Anzahl der Buchungssätze des aktuellen Elements werden geprüft.
                    if (accountingInfoFound)
                    {
                        accountingInfoListsWithEqualCount = accountingInfosToCheck.Where(CurrentAccountingInfoList => (CurrentAccountingInfoList != null && CurrentAccountingInfoList.Count == invoiceItem.AccountingInfos.Count)).ToList();
                        if (accountingInfoListsWithEqualCount == null || accountingInfoListsWithEqualCount.Count == 0)
                        {
                            accountingInfoFound = false;
                        }
                    }
                    if (accountingInfoFound)
                    {
                        //Das Dictionary enthält Schlüssel und somit auch Rechnungsposten.
                        accountingInfoFound = false;
                        foreach (List<AccountingInfo> accountingInfoList in accountingInfoListsWithEqualCount)
                        {
                            List<AccountingInfo> accountingInfoResult = invoiceItem.AccountingInfos.Where(CurrentAccountingInfo => AccountingInfoListContainsAccountingInfo(CurrentAccountingInfo, accountingInfoList)).ToList();
                            //Alle Buchungszähler des aktuellen Rechnungspostens wurden gefunden und somit ist er in das Dictionary zu legen.
                            if (accountingInfoResult != null && accountingInfoResult.Count == accountingInfoList.Count)
                            {
                                compressionDic[accountingInfoList].Add(invoiceItem);
                                accountingInfoFound = true;
                                break;
                            }
                            //Die Buchungszähler des aktuellen Rechnungspostens sind nicht in den Buchungszähleranordnungen, die das Dictionary bis jetzt enthält, enthalten.
                            if (accountingInfoResult == null || accountingInfoResult.Count == 0)
                            {
                                accountingInfoFound = false;
                            }
                        }
                    }
                    //Im Dictionary wurden nicht alle Buchungszähler des aktuellen Rechnungspostens gefunden, somit ist der aktuelle Rechnungsposten als eigener neuer Schlüssel dem Dictionary einzufügen.
                    if (!accountingInfoFound)
                    {
                        List<InvoiceItem> invoiceItems = new List<InvoiceItem>() { invoiceItem };
                        compressionDic.Add(invoiceItem.AccountingInfos, invoiceItems);
                    }
                }
            }

            return compressionDic;
        }
        /// <summary>
        /// Gibt die Listen der Buchungszähler aus dem Dictionary Compression (Key mit allen für diesen Vorgang benötigten Buchungssätzen, value mit allen Rechnungsposten, die innerhalb dieses Vorganges benötigt werden) zurück, die überprüft werden, ob ein gleicher oder kein Buchungssatz innerhalb des Dictionaries existiert.
        /// Will der aktuelle Rechnungsposten dasheraus seine Informationen in einem Dictionaryelement ablegen, so darf es für diesen Rechnungsposten (innerhalb des Dictionaries Compression) kein Reversals geben, d. h. Buchungssätze, die Keys des Dictionaries darstellen und somit für Rechnungsposten zuständig sind, die keine SollHaben-Kennzeichnung haben, sind für den aktuellen Rechnungsposten nicht zu prüfen.
        /// Umgekehrt muss der aktuelle Rechnungsposten mit seinen Buchungssätzen, die im Dictionary (Compression) einen gleichen Schlüssel hervorbringen, in seinem internen Summenvortrag die Gleiche SollHaben-Kennzeichnung haben.
        /// </summary>
        /// <param name="compressionDic">Das Dictionary, das in dem Schlüsselteil die für einen Vorgang benötigten Buchungssätze enthält, die im Wertteil einen Rechnungsposten hat, der nach denen Buchungssätzen des Schlüsselteiles für seine Bewegungsvorträge instruiert werden soll.</param>
        /// <param name="emptyAccountingInfo">Der Wert für eine einte Liste von Buchungssätzen, die kein Element enthält.</param>
        /// <param name="currentInvoiceItem">Der aktuelle Rechnungsposten mit seinen Informationen.</param>
        /// <returns>Die Buchungssatzlisten, bei denen überprüft werden muss, ob es eine gilt, die mit der aktuellen Buchungssatzliste übereinstimmt, um die aktuellen Rechnunungspostenelemente in diese Gruppe einzugruppieren.</returns>
        List<List<AccountingInfo>> GetAccountingInfosToCheck(Dictionary<List<AccountingInfo>, List<InvoiceItem>> compressionDic, List<AccountingInfo> emptyAccountingInfo, InvoiceItem currentInvoiceItem)
        {
            List<List<AccountingInfo>> accountingInfosToCheck = new List<List<AccountingInfo>>();

            foreach (KeyValuePair<List<AccountingInfo>, List<InvoiceItem>> keyValuePair in compressionDic)
            {
                if (keyValuePair.Key != emptyAccountingInfo)
                {
                    bool priceLineAmountsAlgebraicSign = false;
                    if (currentInvoiceItem.PriceLineAmounts[0].GrossAmount < 0)
                    {
                        priceLineAmountsAlgebraicSign = true;
                    }
                    for (int i = 1; i <= currentInvoiceItem.PriceLineAmounts.Count - 1; i++)
                    {
                        bool currentIterationAlgebraicSign = false;
                        if (currentInvoiceItem.PriceLineAmounts[i].GrossAmount < 0)
                        {
                            currentIterationAlgebraicSign = true;
                        }
                        if (priceLineAmountsAlgebraicSign != currentIterationAlgebraicSign)
                        {
                            throw new DatevXMLValidationFailedException(Properties.Resources.PriceLineAmountsAlgebraicSignsWrongMessage);
                        }
                    }
                    if (keyValuePair.Value != null && keyValuePair.Value.Count > 0)
                    {
                        bool accountingInfoListAlgebraicSign = false;
                        if (keyValuePair.Value[0].PriceLineAmounts[0].GrossAmount < 0)
                        {
                            accountingInfoListAlgebraicSign = true;
                        }
                        if (accountingInfoListAlgebraicSign == priceLineAmountsAlgebraicSign)
                        {
                            accountingInfosToCheck.Add(keyValuePair.Key);
                        }
                    }
                }
            }

            return accountingInfosToCheck;
        }
        bool AccountingInfoListContainsAccountingInfo(AccountingInfo currentAccountingInfo, List<AccountingInfo> accountingInfoList)
        {
            bool accountingInfoFound = false;

            foreach (AccountingInfo accountingInfoListElement in accountingInfoList)
            {
                accountingInfoFound = true;
                if (accountingInfoListElement.Account != currentAccountingInfo.Account)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound && accountingInfoListElement.BUCode != currentAccountingInfo.BUCode)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound && accountingInfoListElement.CostCenter != currentAccountingInfo.CostCenter)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound && accountingInfoListElement.CostUnit != currentAccountingInfo.CostUnit)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound && accountingInfoListElement.ExchangeRate != currentAccountingInfo.ExchangeRate)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound && accountingInfoListElement.EUTaxRate != currentAccountingInfo.EUTaxRate)
                {
                    accountingInfoFound = false;
                }
                if (accountingInfoFound)
                {
                    break;
                }
            }

            return accountingInfoFound;
        }
        string PositionString(List<InvoiceItem> currentInvoiceItems)
        {
            string positionString = "";
            List<int[]> intsAddedPairsForString = new List<int[]>();

            List<int> intsAdd = currentInvoiceItems.Where(CurrentInvoiceItem => CurrentInvoiceItem.PositionNo > 0).OrderBy(CurrentInvoiceItem => CurrentInvoiceItem.PositionNo).Select(CurrentInvoiceItem => CurrentInvoiceItem.PositionNo).ToList();
            if (intsAdd != null && intsAdd.Count > 0)
            {
                int nextLowerValue = intsAdd.First();
                int nextHigherValue = intsAdd.First();
                List<int> intsAddTemp = intsAdd;
                List<int> intsAddExcept = new List<int>();
                intsAddExcept.Add(intsAdd.First());

                foreach (int currentInt in intsAddTemp.Except(intsAddExcept))
                {
                    if (currentInt - 1 == nextHigherValue)
                    {
                        nextHigherValue = currentInt;
                    }
                    else
                    {
                        if (nextLowerValue == nextHigherValue)
                        {
                            intsAddedPairsForString.Add(new int[] { nextLowerValue});
                        }
                        else
                        {
                            intsAddedPairsForString.Add(new int[] { nextLowerValue, nextHigherValue });
                        }
                        nextLowerValue = currentInt;
                        nextHigherValue = currentInt;
                    }
                }
                if (nextLowerValue == nextHigherValue)
                {
                    intsAddedPairsForString.Add(new int[] { nextLowerValue});
                }
                else
                {
                    intsAddedPairsForString.Add(new int[] { nextLowerValue, nextHigherValue });
                }
                foreach (int[] intsAddedPair in intsAddedPairsForString)
                {
                    switch (intsAddedPair.Count())
                    {
                        case 1:
                            positionString = positionString + intsAddedPair[0];
                            break;
                        case 2:
                            positionString = positionString + intsAddedPair[0] + "-" + intsAddedPair[1];
                            break;
                    }
                    if (intsAddedPair != intsAddedPairsForString.Last())
                    {
                        positionString = positionString + ",";
                    }
                }
            }

            return positionString;
        }
        string AmountString(List<InvoiceItem> currentInvoiceItems)
        {
            string amountString = "";
            List<decimal> decimalsAddNet = new List<decimal>();

            decimalsAddNet = currentInvoiceItems.Where(CurrentInvoiceItem => CurrentInvoiceItem.PriceLineAmounts[0].NetAmount != 0).Select(CurrentInvoiceItem => CurrentInvoiceItem.PriceLineAmounts[0].NetAmount).ToList();
            if (decimalsAddNet == null || decimalsAddNet.Count != currentInvoiceItems.Count)
            {
                decimalsAddNet = currentInvoiceItems.Where(CurrentInvoiceItem => CurrentInvoiceItem.PriceLineAmounts[0].GrossAmount != 0).Select(CurrentInvoiceItem => CurrentInvoiceItem.PriceLineAmounts[0].GrossAmount).ToList();
            }
            if (decimalsAddNet != null && decimalsAddNet.Count > 0)
            {
                foreach (decimal decimalsAdd in decimalsAddNet)
                {
                    amountString = amountString + decimalsAdd.ToString("#,##0.00");
                    if (decimalsAdd != decimalsAddNet.Last())
                    {
                        amountString = amountString + ";";
                    }
                }
            }

            return amountString;
        }

        DatevCore.DatevInvoice.invoice_item_list WriteInvoiceItem(InvoiceItem invoiceItem)
        {
            DatevCore.DatevInvoice.invoice_item_list invoiceItemList = new DatevCore.DatevInvoice.invoice_item_list();
            invoiceItemList.description_short = invoiceItem.Description;
            invoiceItemList.quantity = invoiceItem.Quantity.ToString("0.00").Replace(",", ".");
            if (invoiceItem.DeliveryNoteID != "")
            {
                invoiceItemList.deliverynote_id = invoiceItem.DeliveryNoteID;
            }
            DateTime defaultDateTime = new DateTime();
            if (invoiceItem.DeliveryDate != defaultDateTime)
            {
                invoiceItemList.delivery_date = invoiceItem.DeliveryDate;
                invoiceItemList.delivery_dateSpecified = true;
            }
            if (invoiceItem.ProductID != "")
            {
                invoiceItemList.product_id = invoiceItem.ProductID;
            }
            if (invoiceItem.OrderUnit != "")
            {
                invoiceItemList.order_unit = invoiceItem.OrderUnit;
            }
            if (invoiceItem.NetProductPrice != 0)
            {
                invoiceItemList.net_product_price = invoiceItem.NetProductPrice.ToString("0.00").Replace(",", ".");
            }
            if (invoiceItem.GrossProductPrice != 0)
            {
                invoiceItemList.gross_product_price = invoiceItem.GrossProductPrice.ToString("0.00").Replace(",", ".");
            }
            List<PriceLineAmount> priceLineAmounts = invoiceItem.PriceLineAmounts;
            if (priceLineAmounts.Count > 1)
            {
                //In 5.0 hat ein Rechnungsposten genau eine Preiszeile: mehrere werden wie beim Verdichten zu einer Bruttozeile summiert.
                PriceLineAmount densePriceLineAmounts = new PriceLineAmount(priceLineAmounts[0].Tax);
                densePriceLineAmounts.GrossAmount = priceLineAmounts.Sum(currentPriceLine => currentPriceLine.GrossAmount);
                priceLineAmounts = new List<PriceLineAmount>() { densePriceLineAmounts };
            }
            invoiceItemList.price_line_amount = WritePriceLineAmountToDatevXML(priceLineAmounts).FirstOrDefault();

            if (invoiceItem.AccountingInfos != null && invoiceItem.AccountingInfos.Count > 0)
            {
                List<DatevCore.DatevInvoice.accounting_info> accountingInfos = new List<DatevCore.DatevInvoice.accounting_info>();

                foreach (AccountingInfo accountingInfo in invoiceItem.AccountingInfos)
                {
                    accountingInfos.Add(WriteAccountingInfoToDatevXML(accountingInfo));
                }
                invoiceItemList.accounting_info = accountingInfos.FirstOrDefault();
            }

            return invoiceItemList;
        }
        List<DatevCore.DatevInvoice.price_line_amount> WritePriceLineAmountToDatevXML(List<PriceLineAmount> priceLines)
        {
            List<DatevCore.DatevInvoice.price_line_amount> priceLineAmounts = new List<DatevCore.DatevInvoice.price_line_amount>();

            foreach (PriceLineAmount priceLine in priceLines)
            {
                DatevCore.DatevInvoice.price_line_amount priceLineAmount = new DatevCore.DatevInvoice.price_line_amount();
                priceLineAmount.tax = priceLine.Tax;
                if (priceLine.NetAmount != 0)
                {
                    priceLineAmount.net_price_line_amount = priceLine.NetAmount.ToString("0.00").Replace(",", ".");
                }
                if (priceLine.GrossAmount != 0)
                {
                    priceLineAmount.gross_price_line_amount = priceLine.GrossAmount.ToString("0.00").Replace(",", ".");
                }
                if (priceLine.TaxAmount != 0)
                {
                    priceLineAmount.tax_amount = priceLine.TaxAmount.ToString("0.00").Replace(",", ".");
                }
                if (priceLine.Currency != "")
                {
                    priceLineAmount.currency = priceLine.Currency;
                }
                if (priceLine.CauseOfTaxExemption != "")
                {
                    priceLineAmount.cause_of_tax_exemption = priceLine.CauseOfTaxExemption;
                }
                priceLineAmounts.Add(priceLineAmount);
            }

            return priceLineAmounts;
        }
        List<DatevCore.DatevInvoice.total_amount> WriteTotalAmountToDatevXML()
        {
            List<DatevCore.DatevInvoice.total_amount> totalAmounts = new List<DatevCore.DatevInvoice.total_amount>();

            foreach (TotalAmount totalAmount in FooterInfoProperty.TotalAmounts)
            {
                DatevCore.DatevInvoice.total_amount datevTotalAmount = new DatevCore.DatevInvoice.total_amount();
                datevTotalAmount.total_gross_amount_excluding_thirdparty_collection = totalAmount.GrossAmountExcluding.ToString("0.00").Replace(",", ".");
                datevTotalAmount.currency = totalAmount.Currency;
                if (totalAmount.NetTotalAmount > 0)
                {
                    datevTotalAmount.net_total_amount = totalAmount.NetTotalAmount.ToString("0.00").Replace(",", ".");
                }
                if (totalAmount.Deductions != 0)
                {
                    datevTotalAmount.total_amount_deductions = totalAmount.Deductions.ToString("0.00").Replace(",", ".");
                }
                if (totalAmount.Additions != 0)
                {
                    datevTotalAmount.total_amount_additions = totalAmount.Additions.ToString("0.00").Replace(",", ".");
                }
                if (totalAmount.ShipmentCosts != 0)
                {
                    datevTotalAmount.total_shipment_costs = totalAmount.ShipmentCosts.ToString("0.00").Replace(",", ".");
                }
                if (totalAmount.GrossAmountIncluding != 0)
                {
                    datevTotalAmount.total_gross_amount_including_thirdparty_collection = totalAmount.GrossAmountIncluding.ToString("0.00").Replace(",", ".");
                }
                datevTotalAmount.tax_line = WriteTaxLinesToDatevXML(totalAmount).ToArray();

                totalAmounts.Add(datevTotalAmount);
            }

            return totalAmounts;
        }
        List<DatevCore.DatevInvoice.tax_line> WriteTaxLinesToDatevXML(TotalAmount currentTotalAmount)
        {
            List<DatevCore.DatevInvoice.tax_line> taxLines = new List<DatevCore.DatevInvoice.tax_line>();

            foreach (TaxLine taxLine in currentTotalAmount.TaxLines)
            {
                DatevCore.DatevInvoice.tax_line datevTaxLine = new DatevCore.DatevInvoice.tax_line();
                datevTaxLine.tax = taxLine.Tax;
                if (datevTaxLine.tax == 0)
                {
                    datevTaxLine.tax = 0.00m;
                }
                if (taxLine.NetAmount != 0)
                {
                    datevTaxLine.net_price_line_amount = taxLine.NetAmount.ToString("0.00").Replace(",", ".");
                }
                if (taxLine.GrossAmount != 0)
                {
                    datevTaxLine.gross_price_line_amount = taxLine.GrossAmount.ToString("0.00").Replace(",", ".");
                }
                if (taxLine.TaxAmount != 0)
                {
                    datevTaxLine.tax_amount = taxLine.TaxAmount.ToString("0.00").Replace(",", ".");
                }
                if (taxLine.Currency != "")
                {
                    datevTaxLine.currency = taxLine.Currency;
                }
                taxLines.Add(datevTaxLine);
            }

            return taxLines;
        }
        List<DatevCore.DatevInvoice.additional_info_footer> WriteAdditionalFooterInfoToDatevXML()
        {
            List<DatevCore.DatevInvoice.additional_info_footer> additionalFooterInfos = new List<DatevCore.DatevInvoice.additional_info_footer>();

            foreach (AdditionalInfo additionalInfo in FooterInfoProperty.AdditionalInfos)
            {
                DatevCore.DatevInvoice.additional_info_footer additionalFooterInfo = new DatevCore.DatevInvoice.additional_info_footer();
                additionalFooterInfo.type = additionalInfo.Type;
                additionalFooterInfo.content = additionalInfo.Content;
                additionalFooterInfos.Add(additionalFooterInfo);
            }

            return additionalFooterInfos;
        }
        decimal CheckSum(List<DatevCore.DatevInvoice.invoice_item_list> invoiceItems, List<DatevCore.DatevInvoice.total_amount> totalAmounts)
        {
            decimal sumInvoiceItemGrossPriceLineAmounts = invoiceItems.Sum(currentInvoiceItem => Convert.ToDecimal(currentInvoiceItem.price_line_amount.gross_price_line_amount ?? "0", System.Globalization.CultureInfo.InvariantCulture));
            decimal sumInvoiceTotalGrossAmounts = totalAmounts.Sum(currentTotalAmount => Convert.ToDecimal(currentTotalAmount.total_gross_amount_excluding_thirdparty_collection, System.Globalization.CultureInfo.InvariantCulture));
            if (Math.Abs(sumInvoiceTotalGrossAmounts - sumInvoiceItemGrossPriceLineAmounts) > 0.02m)
            {
                throw new DatevXMLValidationFailedException(string.Format(Properties.Resources.InvoiceItemSumMessage, sumInvoiceItemGrossPriceLineAmounts.ToString(), sumInvoiceTotalGrossAmounts.ToString()));
            }

            return sumInvoiceItemGrossPriceLineAmounts;
        }
        void SerializeToXML(DatevCore.DatevInvoice.invoice serializableObject, string dataPath)
        {
            var encoding = Encoding.GetEncoding("utf-8");
            var serializer = new XmlSerializer(typeof(DatevCore.DatevInvoice.invoice));
            StreamWriter streamWriter = new StreamWriter(dataPath, false, encoding);

            serializer.Serialize(streamWriter, serializableObject);

            streamWriter.Close();
            streamWriter.Dispose();
        }

        /// <summary>
        /// Stellt die Informationen, welche für die FIBU innerhalb einer XML Datei benötigt werden.
        /// </summary>
        public class AccountingInfo
        {
            string _costCenter = "";
            string _costUnit = "";
            decimal _costAmount;
            int _account = -1;
            decimal _exchangeRate;
            decimal _eUTaxRate;
            ushort _bUCode;
            AdditionalInfo _additionalInfo;
            string _bookingText = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="AccountingInfo"/> Klasse.
            /// </summary>
            /// <param name="bookingText">Buchungstext, d. h. Vorgangsbeschreibung.</param>
            public AccountingInfo(string bookingText)
            {
                if (bookingText == "" || bookingText.Length > 60)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.BookingTextSizeWrongMessage);
                }
                _bookingText = bookingText;
            }

            /// <summary>
            /// Ruft den Buchungstext zur Beschreibung eines Vorganges ab.
            /// </summary>
            internal string BookingText
            {
                get { return _bookingText; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 60)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.BookingTextSizeWrongMessage);
                    }
                    _bookingText = value;
                }
            }
            /// <summary>
            /// Ruft die Kostenstelle ab oder legt sie fest.
            /// </summary>
            public string CostCenter
            {
                get { return _costCenter; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 36)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CostCenterSizeWrongMessage);
                    }
                    _costCenter = value;
                }
            }
            /// <summary>
            /// Ruft den Kostenträger ab oder legt ihn fest.
            /// </summary>
            public string CostUnit
            {
                get { return _costUnit; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 36)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CostUnitSizeWrongMessage);
                    }
                    _costUnit = value;
                }
            }
            /// <summary>
            /// Ruft den Kostenbetrag in TFW für Kostenrechnungszwecke ab oder legt diesen fest.
            /// </summary>
            public decimal CostAmount
            {
                get { return _costAmount; }
                set
                {
                    string value2 = value.ToString("0.0000").Replace(",", ".");
                    Regex reg = new Regex(@"[\+\-]?([1-9]\d{0,11}|0)(\.\d{4})");// Zwölf Vorkommastellen, vier Nachkommastellen
                    if (!reg.IsMatch(value2))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CostAmountSizeWrongMessage);
                    }
                    if (value == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CostAmountNoZeroMessage);
                    }
                    _costAmount = value;
                }
            }
            /// <summary>
            /// Ruft die Sachkonto-Nr. ab oder legt diese fest.
            /// </summary>
            public int Account
            {
                get { return _account; }
                set
                {
                    if (value < 1 || value > 99999999)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AccountWrongMessage);
                    }
                    _account = value;
                }
            }
            /// <summary>
            /// Ruft den fester Rechnungskurs ab oder legt diesen fest.
            /// </summary>
            public decimal ExchangeRate
            {
                get { return _exchangeRate; }
                set
                {
                    string value2 = value.ToString("0.000000#").Replace(",", ".");
                    Regex reg = new Regex(@"^[\+\-]?([1-9]\d{0,3}|0)(\.\d{6})$");// Vier Vorkommastellen, sechs Nachkommastellen
                    if (!reg.IsMatch(value2))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.ExchangeRateSizeWrongMessage);
                    }
                    if (value == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.ExchangeRateNoZeroMessage);
                    }
                    _exchangeRate = value;
                }
            }
            /// <summary>
            /// Ruft den USt-Satz des innergemeinschaftlichen Erwerbs ab oder legt diesen fest.
            /// </summary>
            public decimal EUTaxRate
            {
                get { return _eUTaxRate; }
                set
                {
                    string value2 = value.ToString("#.00#").Replace(",", ".");
                    Regex reg = new Regex(@"^([1-9]\d{0,2}|0)(\.\d{2})$");// Drei Vorkommastellen, zwei Nachkommastellen
                    if (!reg.IsMatch(value2))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.TaxRateSizeWrongMessage);
                    }
                    if (value == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.TaxRateNoZeroMessage);
                    }
                    _eUTaxRate = value;
                }
            }
            /// <summary>
            /// Ruft den Buchungsschlüssel und Automatikkontenindikator ab oder legt diesen fest.
            /// </summary>
            public ushort BUCode
            {
                get { return _bUCode; }
                set
                {
                    if (value < 0 || value > 999)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.BuCodeSizeWrongMessage);
                    }
                    _bUCode = value;
                }
            }
            /// <summary>
            /// Ruft die zusätzl. Buchungssteuerung ab oder legt diese fest.
            /// </summary>
            public AdditionalInfo AdditionalInfo
            {
                get { return _additionalInfo; }
                set { _additionalInfo = value ?? throw new DatevXMLValidationFailedException(Properties.Resources.AdditionalInfoNothingMessage); }
            }
        }

        /// <summary>
        /// Stellt die zusätzlichen Informationen dar, welche dem Rechnungskopf innerhalb einer XML Datei hinzugefügt werden.
        /// </summary>
        public class AdditionalInfo
        {
            /// <summary>
            /// Ruft den Typ der zusätzlichen Inhalte im Rechnungskopf ab.
            /// </summary>
            internal string Type { get; } = "";
            /// <summary>
            /// Ruft den Inhalt der zusätzlichen Informationen im Rechnungskopf ab.
            /// </summary>
            internal string Content { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="AdditionalInfo"/> Klasse.
            /// </summary>
            /// <param name="type">Typ der zusätzlichen Informationen.</param>
            /// <param name="content">Inhalt der zusätzlichen Informationen.</param>
            public AdditionalInfo(string type, string content)
            {
                if (type == "" || type.Length > 20)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.AdditionalInfoTypeSizeWrongMessage);
                }
                if (content == "" || content.Length > 210)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.AdditionalInfoSizeWrongMessage);
                }
                Type = type;
                Content = content;
            }
        }

        /// <summary>
        /// Stellt die Basisadresse der generischen Geschäftspartner (Versender, Empfänger, Forderungssteller und Gutschrift-) dar innerhalb einer Rechnung.
        /// </summary>
        public abstract class AddressBase
        {
            List<BankInfo> _bankInfos;
            string _street = "";
            string _boxNo = "";
            string _country = "";
            string _phone = "";
            string _fax = "";
            string _email = "";
            long _gLN = -1;
            string _partyID = "";
            string _vatID = "";
            string _taxNo = "";

            /// <summary>
            /// Ruft den Namen des Geschäftspartners ab.
            /// </summary>
            internal string Name { get; } = "";
            /// <summary>
            /// Ruft die Postleitzahl ab.
            /// </summary>
            internal string Zip { get; } = "";
            /// <summary>
            /// Ruft den Ort ab.
            /// </summary>
            internal string City { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="AddressBase"/> Klasse.
            /// </summary>
            /// <param name="name">Name des Geschäftspartners.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public AddressBase(string name, string zip, string city)
            {
                if (name == "" || name.Length > 50)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NameWrongSizeMessage);
                }
                if (zip == "" || zip.Length > 10)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.PostCodeSizeWrongMessage);
                }
                if (city == "" || city.Length > 30)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.CitySizeWrongMessage);
                }
                Name = name;
                Zip = zip;
                City = city;
            }

            /// <summary>
            /// Ruft die Straße ab oder legt diese fest.
            /// </summary>
            public string Street
            {
                get { return _street; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 41)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AddressSizeWrongMessage);
                    }
                    _street = value;
                }
            }
            /// <summary>
            /// Ruft die Postfachnummer ab oder legt diese fest.
            /// </summary>
            public string BoxNo
            {
                get { return _boxNo; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 10)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.PostOfficeBoxSizeWrongMessage);
                    }
                    _boxNo = value;
                }
            }
            /// <summary>
            /// Ruft das Land nach Norm ISO 3166-1 alpha2 ab oder legt dieses fest.
            /// </summary>
            public string Country
            {
                get { return _country; }
                set
                {
                    Validation.ValidateCountry(value);
                    _country = value;
                }
            }
            /// <summary>
            /// Ruft die Telefonnr. ab oder legt diese fest.
            /// </summary>
            public string Phone
            {
                get { return _phone; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 20)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.TelephoneNoSizeWrongMessage);
                    }
                    _phone = value;
                }
            }
            /// <summary>
            /// Ruft die Faxnr. ab oder legt diese fest.
            /// </summary>
            public string Fax
            {
                get { return _fax; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 20)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.FaxNoSizeWrongMessage);
                    }
                    _fax = value;
                }
            }
            /// <summary>
            /// Ruft die Email Adresse ab oder legt diese fest.
            /// </summary>
            public string Email
            {
                get { return _email; }
                set
                {
                    Regex reg = new Regex(@"^[^@]+@([^@\.\s]+\.)+([^@\.\s]{2,})$");
                    if (!reg.IsMatch(value))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.MailFormatWrongMessage);
                    }
                    _email = value;
                }
            }
            /// <summary>
            /// Ruft die Globale-Location-Nr. ab oder legt diese fest.
            /// </summary>
            public long GLN
            {
                get { return _gLN; }
                set
                {
                    if (value < 0 || value > 9999999999998)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.GLNSizeWrongMessage);
                    }
                    _gLN = value;
                }
            }
            /// <summary>
            /// Ruft die GePart doder die Rollen- oder Personenkontonr. (debitorisch/kreditorisch) ab oder legt diese fest.
            /// </summary>
            public string PartyID
            {
                get { return _partyID; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 15)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.PartyIdSizeWrongMessage);
                    }
                    _partyID = value;
                }
            }
            /// <summary>
            /// Ruft die Umsatzsteuer-Id ab oder legt diese fest.
            /// </summary>
            public string VatID
            {
                get { return _vatID; }
                set
                {
                    Regex reg = new Regex(@"^[0-9a-zA-Z\. _]{1,15}$");
                    if (!reg.IsMatch(value))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.VatIdFormatWrongMessage);
                    }
                    _vatID = value;
                }
            }
            /// <summary>
            /// Ruft die Steuernr. ab oder legt diese fest.
            /// </summary>
            public string TaxNo
            {
                get { return _taxNo; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 20)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.TaxNoSizeWrongMessage);
                    }
                    _taxNo = value;
                }
            }
            /// <summary>
            /// Ruft die Bankverbindungen ab oder legt diese fest.
            /// </summary>
            public List<BankInfo> BankInfos
            {
                get { return _bankInfos; }
                set
                {
                    if (value == null || value.Count == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.BankInfoSizeWrongMessage);
                    }
                    _bankInfos = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Bankverbindung der Geschäftspartner innerhalb einer Rechnung dar.
        /// </summary>
        public class BankInfo
        {
            string _account = "";
            string _code = "";
            string _country = "";
            string _iBAN = "";
            string _swiftCode = "";

            /// <summary>
            /// Ruft den Namen der Bank ab.
            /// </summary>
            internal string Name { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="BankInfo"/> Klasse
            /// </summary>
            /// <param name="name">Name der Bank.</param>
            public BankInfo(string name)
            {
                if (name == "" || name.Length > 27)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.BankNameSizeWrongMessage);
                }
                Name = name;
            }

            /// <summary>
            /// Ruft die Kontonr. ab oder legt diese fest.
            /// </summary>
            public string Account
            {
                get { return _account; }
                set
                {
                    if (string.IsNullOrWhiteSpace(value) || value.Length > 30)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AccountNoSizeWrongMessage);
                    }
                    _account = value;
                }
            }
            /// <summary>
            /// Ruft die BLZ ab oder legt diese fest.
            /// </summary>
            public string Code
            {
                get { return _code; }
                set
                {
                    Regex reg = new Regex(@"^([1-9]|[0-9]{2,10})$");
                    if (!reg.IsMatch(value))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.BankingCodeFormatWrongMessage);
                    }
                    _code = value;
                }
            }
            /// <summary>
            /// Ruft das Land nach Norm ISO 3166-1 alpha2 ab oder legt dieses fest.
            /// </summary>
            public string Country
            {
                get { return _country; }
                set
                {
                    Validation.ValidateCountry(value);
                    _country = value;
                }
            }
            /// <summary>
            /// Ruft die IBAN ab oder legt diese fest.
            /// </summary>
            public string IBAN
            {
                get { return _iBAN; }
                set
                {
                    Regex reg = new Regex(@"^([A-Z]{2}\d\d([A-Za-z0-9]){11,30})$");
                    if (!reg.IsMatch(value))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.IBANFormatWrongMessage);
                    }
                    _iBAN = value;
                }
            }
            /// <summary>
            /// Ruft den BIC ab oder legt diesen fest.
            /// </summary>
            public string SwiftCode
            {
                get { return _swiftCode; }
                set
                {
                    Regex reg = new Regex(@"^([A-Z]{4}[A-Z]{2}([A-Z0-9]){2}([A-Z0-9]){0,3})$");
                    if (!reg.IsMatch(value))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.BICFormatWrongMessage);
                    }
                    _swiftCode = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Warenempfängeradresse du deren Bankverbindungen dar innerhalb einer XML Datei.
        /// </summary>
        public class DeliveryParty : AddressBase
        {
            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="DeliveryParty"/> Klasse.
            /// </summary>
            /// <param name="name">Name.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public DeliveryParty(string name, string zip, string city) : base(name, zip, city)
            {
            }
        }

        /// <summary>
        /// Stellt die Warenversenderadresse und deren Bankverbindungen dar innerhalb einer XML Datei.
        /// </summary>
        public class DeliveryRecipient : AddressBase
        {
            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="DeliveryRecipient"/> Klasse.
            /// </summary>
            /// <param name="name">Name.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public DeliveryRecipient(string name, string zip, string city) : base(name, zip, city)
            {
            }
        }

        /// <summary>
        /// Stellt den Rechnungsfuß dar innerhalb einer XML Datei.
        /// </summary>
        public class FooterInfo
        {
            List<PaymentCondition> _paymentConditions;
            List<AdditionalInfo> _additionalInfos;

            /// <summary>
            /// Ruft die Gesamtsummen ab.
            /// </summary>
            internal List<TotalAmount> TotalAmounts { get; }

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="FooterInfo"/> Klasse.
            /// </summary>
            /// <param name="totalAmounts">Gesamtsummen.</param>
            public FooterInfo(List<TotalAmount> totalAmounts)
            {
                if (totalAmounts == null || totalAmounts.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoTotalAmountMessage);
                }
                TotalAmounts = totalAmounts;
            }

            /// <summary>
            /// Ruft die Zahlungsbedingungen ab oder legt diese fest.
            /// </summary>
            public List<PaymentCondition> PaymentConditions
            {
                get { return _paymentConditions; }
                set
                {
                    if (value == null || value.Count == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.NoPaymentConditionMessage);
                    }
                    _paymentConditions = value;
                }
            }
            /// <summary>
            /// Ruft die zusätzlichen Informationen zum Rechnungsfuß ab oder legt diese fest.
            /// </summary>
            public List<AdditionalInfo> AdditionalInfos
            {
                get { return _additionalInfos; }
                set
                {
                    if (value == null || value.Count == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.NoAdditionalInfoMessage);
                    }
                    _additionalInfos = value;
                }
            }
        }

        /// <summary>
        /// Stellt den Rechnungskopf dar innerhalb einer XML Datei.
        /// </summary>
        public class HeaderInfo
        {
            DateTime _deliveryPeriodStartDate;
            DateTime _deliveryPeriodEndDate;
            List<AdditionalInfo> _additionalInfos;
            string _reference = "";

            /// <summary>
            /// Ruft die Rechnungsnr. ab.
            /// </summary>
            public string InvoiceNo { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="HeaderInfo"/> Klasse.
            /// </summary>
            /// <param name="invoiceNo">Rechnungsnr.</param>
            /// <param name="invoiceDate">Belegdatum.</param>
            /// <param name="invoiceType">Rechnungsart.</param>
            /// <param name="deliveryDate">Lieferdatum.</param>
            public HeaderInfo(string invoiceNo, DateTime invoiceDate, InvoiceType invoiceType, DateTime deliveryDate)
            {
                Validation.ValidateInvoiceID(invoiceNo);
                Validation.ValidateDate(invoiceDate);
                if (invoiceType == InvoiceType.None)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoInvoiceTypeMessage);
                }
                Validation.ValidateDate(deliveryDate);
                InvoiceNo = invoiceNo;
                InvoiceDate = invoiceDate;
                InvoiceTypeProperty = invoiceType;
                DeliveryDate = deliveryDate;
            }

            /// <summary>
            /// Ruft das Belegdatum ab.
            /// </summary>
            public DateTime InvoiceDate { get; }
            /// <summary>
            /// Ruft die Rechnungsart ab.
            /// </summary>
            internal InvoiceType InvoiceTypeProperty { get; }
            /// <summary>
            /// Ruft die Rechnungsarttranslation ab.
            /// </summary>
            internal string InvoiceTypeString
            {
                get
                {
                    string invoiceTypeResult = "";

                    switch (InvoiceTypeProperty)
                    {
                        case InvoiceType.Abschlagsrechnung:
                            invoiceTypeResult = "Abschlagsrechnung";
                            break;
                        case InvoiceType.Bargutschrift:
                            invoiceTypeResult = "Bargutschrift";
                            break;
                        case InvoiceType.Barrechnung:
                            invoiceTypeResult = "Barrechnung";
                            break;
                        case InvoiceType.Gutschrift_UStG_14:
                            invoiceTypeResult = "Gutschrift § 14 UStG";
                            break;
                        case InvoiceType.Gutschrift_Rechnungskorrektur:
                            invoiceTypeResult = "Gutschrift/Rechnungskorrektur";
                            break;
                        case InvoiceType.Rechnung:
                            invoiceTypeResult = "Rechnung";
                            break;
                        case InvoiceType.Schlussrechnung:
                            invoiceTypeResult = "Schlussrechnung";
                            break;
                        default:
                            throw new DatevXMLValidationFailedException(Properties.Resources.InvoiceTypeInvalidMessage + InvoiceTypeProperty.ToString());
                    }

                    return invoiceTypeResult;
                }
            }
            /// <summary>
            /// Ruft das Lieferdatum ab.
            /// </summary>
            internal DateTime DeliveryDate { get; }
            /// <summary>
            /// Ruft die Bezugnr. ab oder legt diese fest.
            /// </summary>
            public string Reference
            {
                get { return _reference; }
                set
                {
                    Validation.ValidateInvoiceID(value);
                    _reference = value;
                }
            }
            /// <summary>
            /// Ruft das Lieferperiodenanfangsdatum ab oder legt dieses fest.
            /// </summary>
            public DateTime DeliveryPeriodStartDate
            {
                get { return _deliveryPeriodStartDate; }
                set
                {
                    Validation.ValidateDate(value);
                    _deliveryPeriodStartDate = value;
                }
            }
            /// <summary>
            /// Ruft das Lieferperiodenschlussatum ab oder legt dieses fest.
            /// </summary>
            public DateTime DeliveryPeriodEndDate
            {
                get { return _deliveryPeriodEndDate; }
                set
                {
                    Validation.ValidateDate(value);
                    _deliveryPeriodEndDate = value;
                }
            }
            /// <summary>
            /// Ruft die zusätzlichen Informationen zum Rechnungskopf.
            /// </summary>
            public List<AdditionalInfo> AdditionalInfos
            {
                get { return _additionalInfos; }
                set
                {
                    if (value == null || value.Count == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AdditionalInfoNothingMessage);
                    }
                    _additionalInfos = value;
                }
            }

            public enum InvoiceType
            {
                None = 0,
                Abschlagsrechnung = 1,
                Bargutschrift = 2,
                Barrechnung = 3,
                Gutschrift_UStG_14 = 4,
                Gutschrift_Rechnungskorrektur = 5,
                Rechnung = 6,
                Schlussrechnung = 7,
                // The program's names for its voucher types: invoice, credit note or correction.
                BUCHUNGSVORLAGE = Rechnung,
                GUTSCHRIFT = Gutschrift_Rechnungskorrektur
            }
        }

        /// <summary>
        /// Stellt den rechnungsändernden Posten dar innerhalb einer XML Datei.
        /// </summary>
        public class InvoiceAmountChangingItem
        {
            DateTime _paymentDate;
            decimal _percentage;
            decimal _baseAmount;
            decimal _taxAmount;
            decimal _amount;
            string _currency = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="InvoiceAmountChangingItem"/> Klasse.
            /// </summary>
            /// <param name="changingItemType">Art des Rechnungselementes, welches die Rechnung verändert.</param>
            /// <param name="tax">Mehrwertsteuerrate des rechnungsändernden Postens.</param>
            public InvoiceAmountChangingItem(ChangingItemType changingItemType, decimal tax)
            {
                if (changingItemType == ChangingItemType.None)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoChangingItemTypeMessage);
                }
                Validation.ValidatePercentage(tax);
                ChangingItemTypeProperty = changingItemType;
                Tax = tax;
            }

            /// <summary>
            /// Ruft die Art des rechnungsändernden Postens ab.
            /// </summary>
            internal ChangingItemType ChangingItemTypeProperty { get; }
            /// <summary>
            /// Ruft die Mehrwertsteuerrate des rechnungsändernden Postens ab.
            /// </summary>
            internal decimal Tax { get; }
            /// <summary>
            /// Ruft das Datum des Rechnungselementes, welches die Rechnung verändert, ab oder legt dieses fest.
            /// </summary>
            public DateTime PaymentDate
            {
                get { return _paymentDate; }
                set
                {
                    Validation.ValidateDate(value);
                    _paymentDate = value;
                }
            }
            /// <summary>
            /// Ruft den Prozentsatz des Rechnungselementes, welches die Rechnung verändert, ab oder legt diesen fest.
            /// </summary>
            public decimal Percentage
            {
                get { return _percentage; }
                set
                {
                    Validation.ValidatePercentage(value);
                    _percentage = value;
                }
            }
            /// <summary>
            /// Ruft den Basisbetrag in TFV des Rechnungselementes, welches die Rechnung verändert, ab oder legt diesen fest.
            /// </summary>
            public decimal BaseAmount
            {
                get { return _baseAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _baseAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Steuerbetrag in TFV des Rechnungselementes, welches die Rechnung verändert, ab oder legt diesen fest.
            /// </summary>
            public decimal TaxAmount
            {
                get { return _taxAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _taxAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Gesamtbetrag in TFV des Rechnungselementes, welches die Rechnung verändert, ab oder legt diesen fest.
            /// </summary>
            public decimal Amount
            {
                get { return _amount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _amount = value;
                }
            }
            /// <summary>
            /// Ruft die Währungseinheit (Fremdwährung) des Rechnungselementes, welches die Rechnung verändert, ab oder legt diese fest.
            /// </summary>
            public string Currency
            {
                get { return _currency; }
                set
                {
                    Validation.ValidateCurrency(value);
                    _currency = value;
                }
            }

            public enum ChangingItemType
            {
                None = 0,
                Bonus = 1,
                Discount = 2,
                Rebate = 3
            }
        }

        /// <summary>
        /// Stellt den Rechnungsposten dar innerhalb einer XML Datei.
        /// </summary>
        public class InvoiceItem
        {
            DateTime _deliveryDate;
            decimal _netProductPrice;
            decimal _grossProductPrice;
            List<AccountingInfo> _accountingInfos;
            int _positionNo = -1;
            string _deliveryNoteID = "";
            string _productID = "";
            string _orderUnit = "";

            /// <summary>
            /// Ruft die Bezeichnung ab.
            /// </summary>
            public string Description { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="InvoiceItem"/> Klasse.
            /// </summary>
            /// <param name="description">Artikelbezeichnung.</param>
            /// <param name="quantity">Absetzmenge.</param>
            /// <param name="priceLineAmounts">Steuerzeilen.</param>
            public InvoiceItem(string description, decimal quantity, List<PriceLineAmount> priceLineAmounts)
            {
                if (description == "" || description.Length > 40)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.DescriptionSizeWrongMessage);
                }
                string value2 = quantity.ToString("0.00#").Replace(",", ".");
                Regex reg = new Regex(@"^[\+\-]?([1-9]\d{0,6}|0)(\.\d{2})$");// Sieben Vorkommastellen, zwei Nachkommastellen
                if (!reg.IsMatch(value2))
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.QuantitySizeWrongMessage);
                }
                if (quantity == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.QuantityZeroMessage);
                }
                if (priceLineAmounts == null || priceLineAmounts.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoPriceLineAmountsMessage);
                }
                _positionNo = PositionNo;
                Description = description;
                Quantity = quantity;
                PriceLineAmounts = priceLineAmounts;
            }

            /// <summary>
            /// Ruft die Absetzmenge ab.
            /// </summary>
            public decimal Quantity { get; }
            /// <summary>
            /// Ruft die Steuerzeilen ab oder legt diese fest.
            /// </summary>
            public List<PriceLineAmount> PriceLineAmounts { get; }

            /// <summary>
            /// Ruft die Pos. pro Artikel ab oder legt diese fest.
            /// </summary>
            public int PositionNo
            {
                get { return _positionNo; }
                set
                {
                    if (value < 1)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.PositionNoZeroMessage);
                    }
                    _positionNo = value;
                }
            }
            /// <summary>
            /// Ruft die Nr. des von DATEV verwendcten Lieferscheindruckprogramms ab oder legt diese fest.
            /// </summary>
            public string DeliveryNoteID
            {
                get { return _deliveryNoteID; }
                set
                {
                    if (value == "" || value.Length > 40)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.DeliveryNoteIDSizeWrongMessage);
                    }
                    _deliveryNoteID = value;
                }
            }
            /// <summary>
            /// Ruft das Lieferdatum ab oder legt dieses fest.
            /// </summary>
            public DateTime DeliveryDate
            {
                get { return _deliveryDate; }
                set
                {
                    Validation.ValidateDate(value);
                    _deliveryDate = value;
                }
            }
            /// <summary>
            /// Ruft den von DATEV verwendeten Artikelindikator ab oder legt diesen fest.
            /// </summary>
            public string ProductID
            {
                get { return _productID; }
                set
                {
                    if (value == "" || value.Length > 40)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.ProductIdSizeWrongMessage);
                    }
                    _productID = value;
                }
            }
            /// <summary>
            /// Ruft die Bestelleinheit der gelieferten Ware ab oder legt diese fest.
            /// </summary>
            public string OrderUnit
            {
                get { return _orderUnit; }
                set
                {
                    if (value == "" || value.Length > 40)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.OrderUnitSizeWrongMessage);
                    }
                    _orderUnit = value;
                }
            }
            /// <summary>
            /// Ruft den Netto-Stueckpreis der gelieferten Ware ab oder legt diesen fest.
            /// </summary>
            public decimal NetProductPrice
            {
                get { return _netProductPrice; }
                set
                {
                    string value2 = value.ToString("0.000#").Replace(",", ".");
                    Regex reg = new Regex(@"^[\+\-]?([1-9]\d{0,9}|0)(\.\d{3})$"); //Zehn Vorkommastellen, drei Nachkommastellen
                    if (!reg.IsMatch(value2))
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AmountSizeWrongMessage);
                    }
                    if (value == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.AmountSizeNoZeroMessage);
                    }
                    _netProductPrice = value;
                }
            }
            /// <summary>
            /// Ruft den Brutto-Stueckpreis der gelieferten Ware ab oder legt diesen fest.
            /// </summary>
            public decimal GrossProductPrice
            {
                get { return _grossProductPrice; }
                set
                {
                    Validation.ValidateAmount(value);
                    _grossProductPrice = value;
                }
            }
            /// <summary>
            /// Ruft die Buchungszähler ab oder legt diese fest.
            /// </summary>
            public List<AccountingInfo> AccountingInfos
            {
                get { return _accountingInfos; }
                set
                {
                    if (value == null || value.Count == 0)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.NoAccountingInfoMessage);
                    }
                    _accountingInfos = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Leistungs-/Lieferanschrift dar innerhalb einer XML Datei.
        /// </summary>
        public class InvoiceParty : AddressBase
        {
            int _accountNo = -1;

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="InvoiceParty"/> Klasse.
            /// </summary>
            /// <param name="name">Name des Geschäftspartners.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public InvoiceParty(string name, string zip, string city) : base(name, zip, city)
            {
            }

            /// <summary>
            /// Ruft die Personenkonto Nr. ab oder legt diese fest.
            /// </summary>
            public int AccountNo
            {
                get { return _accountNo; }
                set
                {
                    if (value < 10000 || value > 699999999)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.DebtNoSizeWrongMessage);
                    }
                    _accountNo = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Rechnungsempfängeradresse dar innerhalb einer XML Datei.
        /// </summary>
        public class InvoiceRecipient : AddressBase
        {
            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="InvoiceRecipient"/> Klasse.
            /// </summary>
            /// <param name="name">Name.</param>
            /// <param name="zip">Postleizahl.</param>
            /// <param name="city">Ort.</param>
            public InvoiceRecipient(string name, string zip, string city) : base(name, zip, city)
            {
            }
        }

        /// <summary>
        /// Stellt die Zahlungsbedingung dar innerhalb einer XML Datei.
        /// </summary>
        public class PaymentCondition
        {
            List<InvoiceAmountChangingItem> _invoiceAmountChangingItems;
            DateTime _dueDate;
            DateTime _timeOfPayment;
            decimal _amountOfPayment;
            DateTime _timeOfPartPayment;
            decimal _amountOfPartPayment;
            short _paymentConditionsID;
            string _currency = "";

            /// <summary>
            /// Ruft die Zahlungsbedingungstext ab.
            /// </summary>
            internal string PaymentConditionsText { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="PaymentCondition"/> Klasse.
            /// </summary>
            /// <param name="paymentConditionsText">Zahlungsbedingungstext.</param>
            public PaymentCondition(string paymentConditionsText)
            {
                if (paymentConditionsText == "" || paymentConditionsText.Length > 60)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.PaymentConditionSizeWrongMessage);
                }
                PaymentConditionsText = paymentConditionsText;
            }

            /// <summary>
            /// Ruft die rechnungsändernden Posten ab oder legt diese fest.
            /// </summary>
            public List<InvoiceAmountChangingItem> InvoiceAmountChangingItems
            {
                get { return _invoiceAmountChangingItems; }
                set
                {
                    _invoiceAmountChangingItems = value ?? throw new DatevXMLValidationFailedException("Wenn die Liste mit den rechnungsändernden Posten übergeben wird, darf sie nicht leer sein.");
                }
            }
            /// <summary>
            /// Ruft das Fälligkeitsdatum ab oder legt dieses fest.
            /// </summary>
            public DateTime DueDate
            {
                get { return _dueDate; }
                set
                {
                    Validation.ValidateDate(value);
                    _dueDate = value;
                }
            }
            /// <summary>
            /// Ruft das Gesamtzahlungsdatum ab oder legt dieses fest.
            /// </summary>
            public DateTime TimeOfPayment
            {
                get { return _timeOfPayment; }
                set
                {
                    Validation.ValidateDate(value);
                    _timeOfPayment = value;
                }
            }
            /// <summary>
            /// Ruft die Gesamtzahlungssumme in TFV ab oder legt diese fest.
            /// </summary>
            public decimal AmountOfPayment
            {
                get { return _amountOfPayment; }
                set
                {
                    Validation.ValidateAmount(value);
                    _amountOfPayment = value;
                }
            }
            /// <summary>
            /// Ruft das Teilzahlungsdatum ab oder legt dieses fest.
            /// </summary>
            public DateTime TimeOfPartPayment
            {
                get { return _timeOfPartPayment; }
                set
                {
                    Validation.ValidateDate(value);
                    _timeOfPartPayment = value;
                }
            }
            /// <summary>
            /// Ruft den Teilzahlungsbetrag in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal AmountOfPartPayment
            {
                get { return _amountOfPartPayment; }
                set
                {
                    Validation.ValidateAmount(value);
                    _amountOfPartPayment = value;
                }
            }
            /// <summary>
            /// Ruft die Zahlungsbedingung nach DATEV ab oder legt diese fest.
            /// </summary>
            public short PaymentConditionsID
            {
                get { return _paymentConditionsID; }
                set
                {
                    if (value < 10 || value > 999)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.PaymentConditionsIDSizeWrongMessage);
                    }
                    _paymentConditionsID = value;
                }
            }
            /// <summary>
            /// Ruft den Zahlungssperre ab oder legt diesen fest.
            /// </summary>
            public bool DunningBlock
            {
                get;
                set;
            }
            /// <summary>
            /// Ruft die Währungseinheit (Fremdwährung) ab oder legt diese fest.
            /// </summary>
            public string Currency
            {
                get { return _currency; }
                set
                {
                    Validation.ValidateCurrency(value);
                    _currency = value;
                }
            }
        }
        
        /// <summary>
        /// Stellt die Steuerzeile dar innerhalb einer XML Datei.
        /// </summary>
        public class PriceLineAmount
        {
            decimal _netAmount;
            decimal _grossAmount;
            decimal _taxAmount;
            string _currency = "";
            string _causeOfTaxExemption = "";

            /// <summary>
            /// Ruft den MwSt-Satz ab.
            /// </summary>
            internal decimal Tax { get; }

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="PriceLineAmount"/> Klasse.
            /// </summary>
            /// <param name="tax">Steuersatz.</param>
            public PriceLineAmount(decimal tax)
            {
                Validation.ValidatePercentage(tax);
                Tax = tax;
            }

            /// <summary>
            /// Ruft den Netto-Betrag (ohne USt.) in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal NetAmount
            {
                get { return _netAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _netAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Brutto-Betrag (inkl. USt.) in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal GrossAmount
            {
                get { return _grossAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _grossAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Steuerbetrag in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal TaxAmount
            {
                get { return _taxAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _taxAmount = value;
                }
            }
            /// <summary>
            /// Ruft die Wärungseinheit (Fremwährung) ab oder legt diese fest.
            /// </summary>
            public string Currency
            {
                get { return _currency; }
                set
                {
                    Validation.ValidateCurrency(value);
                    _currency = value;
                }
            }
            /// <summary>
            /// Ruft den Grund der Steuerbefreiung ab oder legt diesen fest.
            /// </summary>
            public string CauseOfTaxExemption
            {
                get { return _causeOfTaxExemption; }
                set
                {
                    if (value == "" || value.Length > 60)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CauseOfTaxExemptionSizeWrongMessage);
                    }
                    _causeOfTaxExemption = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Ausstellungs-/Versenderanschrift dar innerhalb einer XML Datei.
        /// </summary>
        public class SupplierParty : AddressBase
        {
            int _accountNo = -1;

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="SupplierParty"/> Klasse.
            /// </summary>
            /// <param name="name">Name des Geschäftspartners.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public SupplierParty(string name, string zip, string city) : base(name, zip, city)
            {
            }

            /// <summary>
            /// Ruft die Personenkonto Nr. ab oder legt diese fest.
            /// </summary>
            public int AccountNo
            {
                get { return _accountNo; }
                set
                {
                    if (value < 70000 || value > 999999999)
                    {
                        throw new DatevXMLValidationFailedException(Properties.Resources.CreditorNoSizeWrongMessage);
                    }
                    _accountNo = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Forderungsseller-(Gutschriftsempfänger)-Adresse dar innerhalb einer XML Datei.
        /// </summary>
        public class SupplierRecipient : AddressBase
        {
            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="SupplierRecipient"/> Klasse dar.
            /// </summary>
            /// <param name="name">Name.</param>
            /// <param name="zip">Postleitzahl.</param>
            /// <param name="city">Ort.</param>
            public SupplierRecipient(string name, string zip, string city) : base(name, zip, city)
            {
            }
        }

        /// <summary>
        /// Stellt die Steuerzeile dar innerhalb einer XML Datei.
        /// </summary>
        public class TaxLine
        {
            decimal _netAmount;
            decimal _grossAmount;
            decimal _taxAmount;
            string _currency = "";

            /// <summary>
            /// Ruft die MwSt-Rate ab.
            /// </summary>
            internal decimal Tax { get; }

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="TaxLine"/> Klasse.
            /// </summary>
            /// <param name="tax">Steuersatz.</param>
            public TaxLine(decimal tax)
            {
                Validation.ValidatePercentage(tax);
                Tax = tax;
            }

            /// <summary>
            /// Ruft den Netto-Betrag (ohne USt.) in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal NetAmount
            {
                get { return _netAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _netAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Brutto-Betrag (inkl. USt.) in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal GrossAmount
            {
                get { return _grossAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _grossAmount = value;
                }
            }
            /// <summary>
            /// Ruft den Steuerungsbetrag in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal TaxAmount
            {
                get { return _taxAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _taxAmount = value;
                }
            }
            /// <summary>
            /// Ruft die Fremdwährung der Rechnung ab oder legt diese fest.
            /// </summary>
            public string Currency
            {
                get { return _currency; }
                set
                {
                    Validation.ValidateCurrency(value);
                    _currency = value;
                }
            }
        }

        /// <summary>
        /// Stellt die Gesamtsumme dar innerhalb einer XML Datei.
        /// </summary>
        public class TotalAmount
        {
            decimal _netTotalAmount;
            decimal _deductions;
            decimal _additions;
            decimal _shipmentCosts;
            decimal _grossAmountIncluding;

            /// <summary>
            /// Ruft die Währung des Rechnungsbetrags ab.
            /// </summary>
            internal string Currency { get; } = "";

            /// <summary>
            /// Erstellt eine neue Instanz der <see cref="TotalAmount"/> Klasse.
            /// </summary>
            /// <param name="taxLines">Steuerzeilen.</param>
            /// <param name="grossAmountExcluding">Brutto-Rechnungsbetrag in TFV ohne Rechnungsausweis von Fremdinkasso.</param>
            /// <param name="currency">Fremdwährung auf der Rechnung.</param>
            public TotalAmount(List<TaxLine> taxLines, decimal grossAmountExcluding, string currency)
            {
                if (taxLines == null || taxLines.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.NoTaxLineMessage);
                }
                Validation.ValidateAmount(grossAmountExcluding);
                Validation.ValidateCurrency(currency);
                TaxLines = taxLines;
                GrossAmountExcluding = grossAmountExcluding;
                Currency = currency;
            }

            /// <summary>
            /// Ruft die Steuerzeilen ab.
            /// </summary>
            internal List<TaxLine> TaxLines { get; }
            /// <summary>
            /// Ruft den Brutto-Rechnungsbetrag in TFV ohne Rechnungsausweis von Fremdinkasso ab.
            /// </summary>
            internal decimal GrossAmountExcluding { get; }

            /// <summary>
            /// Ruft den Netto-Rechnungsbetrag in TFV ab oder legt diesen fest.
            /// </summary>
            public decimal NetTotalAmount
            {
                get { return _netTotalAmount; }
                set
                {
                    Validation.ValidateAmount(value);
                    _netTotalAmount = value;
                }
            }
            /// <summary>
            /// Ruft die Gesamtsumme an Skontonachlässen in TFV ab oder legt diese fest.
            /// </summary>
            public decimal Deductions
            {
                get { return _deductions; }
                set
                {
                    Validation.ValidateAmount(value);
                    _deductions = value;
                }
            }
            /// <summary>
            /// Ruft die Gesamtsumme an vorschüssigen Skonti in TFV ab oder legt diese fest.
            /// </summary>
            public decimal Additions
            {
                get { return _additions; }
                set
                {
                    Validation.ValidateAmount(value);
                    _additions = value;
                }
            }
            /// <summary>
            /// Ruft die Versandkosten in TFV ab oder legt diese fest.
            /// </summary>
            public decimal ShipmentCosts
            {
                get { return _shipmentCosts; }
                set
                {
                    Validation.ValidateAmount(value);
                    _shipmentCosts = value;
                }
            }
            /// <summary>
            /// Ruft den Brutto-Rechnungsbetrag in TFV mit Rechnungsausweis von Fremdinkasso ab oder legt diesen fest (wenn es keinen Fremdinkasso-Posten gibt, gilt: total_gross_amount_including_thirdparty_collection = total_gross_amount_excluding_thirdparty_collection).
            /// </summary>
            public decimal GrossAmountIncluding
            {
                get { return _grossAmountIncluding; }
                set
                {
                    Validation.ValidateAmount(value);
                    _grossAmountIncluding = value;
                }
            }
        }
    }
}
