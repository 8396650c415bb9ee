/*
 * Turns a list of cash-ledger entries into a DATEV ledger-import XML file and reports the sum of
 * their amounts. The constructor and property setters validate each value as it is assigned,
 * throwing DatevXMLValidationFailedException with a resource message, so invalid data is rejected
 * before any output is built. WriteToDatevXML maps each FactoryCashLedgerItem to a serializable
 * cashLedger1 entry, wraps them in a LedgerImport with generator info and fixed version text, and
 * writes the file with XmlSerializer. The nested ledger item classes share LedgerBase, whose
 * optional fields keep defaults that the mapping treats as absent.
 */
using DatevCore.DatevCashLedger;
using DatevXMLValidationFailedException = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.DatevXMLFactory.DatevXMLValidationFailedException;
using Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties;
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Serialization;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    /// <summary>
    /// Holds one ledger's entries plus the account or name it belongs to; WriteToDatevXML is the
    /// only member here that produces output.
    /// </summary>
    public class FactoryLedger
    {
        private List<FactoryFile> _files;
        /// <summary>
        /// Set through File, which also replaces _files with a one-element list holding it.
        /// </summary>
        private FactoryFile _file;
        private string _xMLFileName = "";
        private List<FactoryDocument.Level> _repository;
        /// <summary>
        /// Stays -1 until ProcessID is assigned, because the setter accepts only 1 or 2.
        /// </summary>
        private int _processID = -1;

        /// <summary>
        /// Keeps -1 when the constructor's account is outside 1 to 999999999, so callers can tell
        /// that no valid account was given.
        /// </summary>
        internal int Account { get; } = -1;
        internal string Name { get; } = "";
        /// <summary>
        /// Requires a non-empty item list and at least one usable identifier; a valid account with
        /// an unusable name (or the reverse) is accepted, and only the valid one is stored.
        /// </summary>
        public FactoryLedger(List<FactoryCashLedgerItem> cashLedgerItems, int account, string name)
        {
            if (cashLedgerItems == null || cashLedgerItems.Count == 0)
            {
                throw new DatevXMLValidationFailedException(Resources.NoCashLedegerItemsMessage);
            }
            // Throws only when both are invalid, for example account 0 with name "": neither
            // account 0 nor an empty name passes its range check.
            if ((account < 1 || account > 999999999) && (name == "" || name.Length > 40))
            {
                throw new DatevXMLValidationFailedException(Resources.NoAccountMessage + Environment.NewLine + Resources.AccountNoSizeWrongMessagex + Environment.NewLine + Resources.CashLedgerSizeWrongMessage);
            }
            CashLedgerItems = cashLedgerItems;
            if (account >= 1 && account <= 999999999)
            {
                Account = account;
            }
            // An empty or over-40-character name is silently dropped here, leaving Name at "",
            // since the earlier check already proved the account is valid.
            if (name != "" && name.Length <= 40)
            {
                Name = name;
            }
        }
        internal List<FactoryCashLedgerItem> CashLedgerItems { get; }
        /// <summary>
        /// Accepts 1 to 255 characters; WriteToDatevXML assigns it first, so a bad file name throws
        /// before anything is serialized or written.
        /// </summary>
        internal string XMLFileName
        {
            get
            {
                return _xMLFileName;
            }
            set
            {
                if (value == "" || value.Length > 255)
                {
                    throw new DatevXMLValidationFailedException(Resources.XmlFileNameSizeWrongMessage);
                }
                _xMLFileName = value;
            }
        }

		/// <summary>
		/// Rejects null or empty lists; assigning File afterwards replaces this list with one
		/// holding only that file.
		/// </summary>
		public List<FactoryFile> Files
		{
			get
			{
				return this._files;
			}
			set
			{
				if (value == null || value.Count == 0)
				{
					throw new DatevXMLValidationFailedException(Resources.NoFilesMessage);
				}
				this._files = value;
			}
		}

		public FactoryFile File {
			get
			{
				return this._file;
			}
			set
			{
				// The ?? throw rejects null before either field changes, so a failed assignment
				// leaves the previous file and list intact.
				this._file = value ?? throw new DatevXMLValidationFailedException(Resources.FileNothingMessage);
				this._files = new List<FactoryFile>();
				// Reads back through the File getter, which returns the _file value just assigned.
				this._files.Add(this.File);
			}
		}

		public int ProcessID
		{
			get
			{
				return this._processID;
			}
			set
			{
				// Any value other than 1 or 2 throws, and _processID keeps its prior value.
				if (value != 1 && value != 2)
				{
					throw new DatevXMLValidationFailedException(Resources.OnlyOneProcessIdMessage + Environment.NewLine + Resources.BookingRelevantMessage);
				}
				this._processID = value;
			}
		}
		public List<FactoryDocument.Level> Repository
		{
			get
			{
				return this._repository;
			}
			set
			{
				// Null and empty lists are treated alike and both throw.
				if (value == null || value.Count == 0)
				{
					throw new DatevXMLValidationFailedException(Resources.RepositoryListWrongSizeMessage);
				}
				this._repository = value;
			}
		}

		/// <summary>
		/// Builds the whole LedgerImport in memory, writes it to workingPath joined with
		/// xmlDataFileName, and returns the summed amounts of all cash-ledger items so callers can
		/// check totals.
		/// </summary>
		internal decimal WriteToDatevXML(string xmlDataFileName, string workingPath, FactoryDocument.GeneratingInfo generatingInfo)
		{
			// Assigned through the setter so its 1 to 255 length check runs before any XML is
			// built.
			XMLFileName = xmlDataFileName;
			LedgerImport ledgerImport = new LedgerImport();
			ledgerImport.generator_info = generatingInfo.WholeGeneratingInfo;
			ledgerImport.generating_system = generatingInfo.WholeGeneratingSystemInfo;
			ledgerImport.version = VERSION;
			ledgerImport.xml_data = XMLDATA;
			ledgerImport.consolidate = new LedgerImportConsolidate();
			WriteCashLedgersToDatevXMLResult writeCashLedgersToDatevXMLResult = WriteCashLedgersToDatevXML();
			// The mapped entries become the consolidate element's children in the same order as
			// CashLedgerItems.
			ledgerImport.consolidate.Items = writeCashLedgersToDatevXMLResult.DatevCashLedgers.ToArray();
			// Strips only one trailing separator: "C:\out\" becomes "C:\out", and the join below
			// gives "C:\out\ledger.xml"; a path ending in two separators keeps one.
			if (workingPath.EndsWith("\\") | workingPath.EndsWith("/"))
			{
				workingPath = workingPath.Substring(0, workingPath.Length - 1);
			}
			SerializeToXML(ledgerImport, workingPath + "\\" + xmlDataFileName);
			// For items of 10.00 and -2.50 this returns 7.50.
			return writeCashLedgersToDatevXMLResult.SumAmount;
		}

		/// <summary>
		/// Walks CashLedgerItems once, building both the output entries and the running total;
		/// items are neither reordered nor filtered.
		/// </summary>
		private WriteCashLedgersToDatevXMLResult WriteCashLedgersToDatevXML()
        {
            // The null list is always replaced before returning, since the loop below runs over
            // the non-empty list the constructor required.
            WriteCashLedgersToDatevXMLResult result = new WriteCashLedgersToDatevXMLResult { DatevCashLedgers = null, SumAmount = 0 };

            List<@base> cashLedger1List = new List<@base>();
            decimal amount = 0;
            foreach (FactoryCashLedgerItem factoryCashLedgerItem in CashLedgerItems)
            {
                cashLedger1 cashLedger1 = new cashLedger1
                {
                    date = factoryCashLedgerItem.VoucherDate,
                    bookingText = factoryCashLedgerItem.BookingText
                };
                // ToString uses the current culture, so a German culture gives "12,50" for 12.5;
                // replacing the comma yields "12.50" as the XML expects.
                cashLedger1.amount = factoryCashLedgerItem.Amount.ToString("0.00").Replace(",", ".");
                // Summed from the unformatted decimal, so the total does not carry the two-decimal
                // rounding of the text above.
                amount += factoryCashLedgerItem.Amount;
                cashLedger1.currencyCode = factoryCashLedgerItem.CurrencyCode;
                // Each optional field is copied only when it differs from its default; the
                // LedgerBase setters reject "" and 0, so a default here means the property was
                // never set.
                if (factoryCashLedgerItem.InvoiceID != "")
                {
                    cashLedger1.invoiceId = factoryCashLedgerItem.InvoiceID;
                }
                if (factoryCashLedgerItem.DiscountAmount > 0.0m)
                {
                    cashLedger1.discountAmount = factoryCashLedgerItem.DiscountAmount;
                }
                if (factoryCashLedgerItem.AccountNo > 0)
                {
                    cashLedger1.accountNo = factoryCashLedgerItem.AccountNo;
                    // The Specified flags tell XmlSerializer to emit value-type members; without
                    // them accountNo and the others below would be left out of the XML even when
                    // set.
                    cashLedger1.accountNoSpecified = true;
                }
                if (factoryCashLedgerItem.BUCode > 0)
                {
                    cashLedger1.buCode = factoryCashLedgerItem.BUCode;
                    cashLedger1.buCodeSpecified = true;
                }
                if (factoryCashLedgerItem.CostAmount > 0.0m)
                {
                    cashLedger1.costAmount = factoryCashLedgerItem.CostAmount;
                    cashLedger1.costAmountSpecified = true;
                }
                if (factoryCashLedgerItem.CostCenter != "")
                {
                    cashLedger1.costCategoryId = factoryCashLedgerItem.CostCenter;
                }
                if (factoryCashLedgerItem.CostUnit != "")
                {
                    cashLedger1.costCategoryId2 = factoryCashLedgerItem.CostUnit;
                }
                // Uses != rather than > so negative tax values are still written.
                if (factoryCashLedgerItem.Tax != 0.0m)
                {
                    cashLedger1.tax = factoryCashLedgerItem.Tax;
                    cashLedger1.taxSpecified = true;
                }
                if (factoryCashLedgerItem.Information != "")
                {
                    cashLedger1.information = factoryCashLedgerItem.Information;
                }
                cashLedger1List.Add(cashLedger1);
            }
            result.DatevCashLedgers = cashLedger1List;
            result.SumAmount = amount;
            return result;
        }

        /// <summary>
        /// Writes with UTF-8 and append set to false, so an existing file at dataPath is
        /// overwritten.
        /// </summary>
        private void SerializeToXML(LedgerImport serializableObject, string dataPath)
        {
            Encoding fileEncoding = Encoding.GetEncoding("utf-8");
            XmlSerializer leServer = new XmlSerializer(typeof(LedgerImport));
            StreamWriter streamWriter = new StreamWriter(dataPath, false, fileEncoding);
            leServer.Serialize(streamWriter, serializableObject);
            streamWriter.Close();
            streamWriter.Dispose();
        }

        /// <summary>
        /// Adds validated supplier name (1 to 50 characters) and city (1 to 30) to the shared
        /// LedgerBase1 fields; both stay "" until assigned.
        /// </summary>
        internal class AccountsReceivableLedgerItem : LedgerBase1
        {
            private string _supplierName = "";
            private string _supplierCity = "";
            internal AccountsReceivableLedgerItem(DateTime voucherDate, decimal amount, string currencyCode, string invoiceID) : base(voucherDate, amount, currencyCode, invoiceID)
            {
            }
            public string SupplierName
            {
                get
                {
                    return _supplierName;
                }

                set
                {
                    if (value == "" || value.Length > 50)
                    {
                        throw new DatevXMLValidationFailedException(Resources.SupplierNameSizeWrongMessage);
                    }
                    _supplierName = value;
                }
            }
            public string SupplierCity
            {
                get
                {
                    return _supplierCity;
                }

                set
                {
                    if (value == "" || value.Length > 30)
                    {
                        throw new DatevXMLValidationFailedException(Resources.SupplierCitySizeWrongMessage);
                    }
                    _supplierCity = value;
                }
            }
        }

        /// <summary>
        /// The only item type WriteToDatevXML consumes; the constructor demands a date, amount and
        /// 1 to 60 character booking text, and everything else is optional.
        /// </summary>
        public class FactoryCashLedgerItem : LedgerBase
        {
            /// <summary>
            /// Returned by CurrencyCode regardless of input, so every mapped entry carries this
            /// currency.
            /// </summary>
            private const string CURRENCYCODECONST = "EUR";
            private string _invoiceID = "";

            internal string BookingText { get; } = "";
            public FactoryCashLedgerItem(DateTime voucherDate, decimal amount, string bookingText) : base(voucherDate, amount)
            {
                if (bookingText == "" || bookingText.Length > 60)
                {
                    throw new DatevXMLValidationFailedException(Resources.BookingTextSizeWrongMessage);
                }
                BookingText = bookingText;
            }

            internal string CurrencyCode //only "EUR" allowed
            {
                get
                {
                    return CURRENCYCODECONST;
                }
            }
            /// <summary>
            /// Left at "" unless assigned; the mapping then omits invoiceId, and any assigned value
            /// must first pass Validation.ValidateInvoiceID.
            /// </summary>
            public string InvoiceID
            {
                get
                {
                    return _invoiceID;
                }

                set
                {
                    Validation.ValidateInvoiceID(value);
                    _invoiceID = value;
                }
            }
        }
        /// <summary>
        /// Adds validated customer name (1 to 50 characters) and city (1 to 30) to the shared
        /// LedgerBase1 fields.
        /// </summary>
        internal class InvoiceReceiptLedgerItem : LedgerBase1
        {
            private string _customerName = "";
            private string _customerCity = "";
            internal InvoiceReceiptLedgerItem(DateTime voucherDate, decimal amount, string currencyCode, string invoiceID) : base(voucherDate, amount, currencyCode, invoiceID)
            {
            }
			public string CustomerName
			{
				get
				{
					return this._customerName;
				}
				set
				{
					if (value == "" || value.Length > 50)
					{
						throw new DatevXMLValidationFailedException(Resources.CustomerCitySizeWrongMessage);
					}
					this._customerName = value;
				}
			}

			public string CustomerCity
			{
				get
				{
					return this._customerCity;
				}
				set
				{
					if (value == "" || value.Length > 30)
					{
						throw new DatevXMLValidationFailedException(Resources.CustomerCitySizeWrongMessage);
					}
					this._customerCity = value;
				}
			}
        }
        /// <summary>
        /// Common base for all ledger items: date and amount are fixed at construction, and the
        /// optional fields accept only non-empty or non-zero values so their defaults mean unset.
        /// </summary>
        public abstract class LedgerBase
        {
            private decimal _discountAmount;
            private uint _accountNo;
            private ushort _bUCode;
            private decimal _costAmount;
            private string _costCenter = "";
            private string _costUnit = "";
            private decimal _tax;
            private string _information = "";

			public LedgerBase(DateTime voucherDate, decimal amount)
			{
				// Both checks run before either property is stored, so a failing value leaves no
				// partly built object.
				Validation.ValidateDate(voucherDate);
				Validation.ValidateAmount(amount);
				this.VoucherDate = voucherDate;
				this.Amount = amount;
			}

			internal DateTime VoucherDate { get; }

			internal decimal Amount { get; }

			public decimal DiscountAmount
			{
				get
				{
					return this._discountAmount;
				}
				set
				{
					// The value is formatted with two decimals and a dot separator before the
					// pattern test, so 5.678 is tested as "5.68" while the unrounded 5.678 is what
					// gets stored.
					Regex regex = new Regex("[\\+\\-]?([1-9]\\d{0,7}|0)(\\.\\d{2})");
					if (!regex.IsMatch(value.ToString("0.00").Replace(",", ".")))
					{
						throw new DatevXMLValidationFailedException(Resources.DiscountAmountSizeWrongMessage);
					}
					// Zero is refused so that the mapping's > 0 test can treat zero as never set.
					if (value == 0.0m)
					{
						throw new DatevXMLValidationFailedException(Resources.AmountSizeNoZeroMessage);
					}
					this._discountAmount = value;
				}
			}
			public uint AccountNo
			{
				get
				{
					return this._accountNo;
				}
				set
				{
					// Zero is outside the range, which keeps 0 free to mean unset in the mapping.
					if (value < 1 || value > 999999999)
					{
						throw new DatevXMLValidationFailedException(Resources.AccountNoSizeVWrongMessage);
					}
					this._accountNo = value;
				}
			}
			public ushort BUCode
			{
				get
				{
					return this._bUCode;
				}
				set
				{
					// Accepts 1 to 999; the default 0 means no code is written.
					if (value < 1 || value > 999)
					{
						throw new DatevXMLValidationFailedException(Resources.BuCodeSizeWrongMessage);
					}
					this._bUCode = value;
				}
			}

			public decimal CostAmount
			{
				get
				{
					return this._costAmount;
				}
				set
				{
					// Same approach as DiscountAmount but with four decimals: 2.5 becomes "2.5000"
					// before the pattern test.
					string text = value.ToString("0.0000").Replace(",", ".");
					Regex regex = new Regex("[\\+\\-]?([1-9]\\d{0,11}|0)(\\.\\d{4})");
					if (!regex.IsMatch(text))
					{
						throw new DatevXMLValidationFailedException(Resources.CostAmountSizeWrongMessage);
					}
					if (value == 0.0m)
					{
						throw new DatevXMLValidationFailedException(Resources.CostAmountNoZeroMessage);
					}
					this._costAmount = value;
				}
			}
			public string CostCenter
			{
				get
				{
					return this._costCenter;
				}
				set
				{
					// Accepts 1 to 8 characters; it is written as costCategoryId, and CostUnit as
					// costCategoryId2.
					if (value == "" || value.Length > 8)
					{
						throw new DatevXMLValidationFailedException(Resources.CostCenterSizeWrongMessage);
					}
					this._costCenter = value;
				}
			}
			public string CostUnit
			{
				get
				{
					return this._costUnit;
				}
				set
				{
					if (value == "" || value.Length > 8)
					{
						throw new DatevXMLValidationFailedException(Resources.CostUnitSizeWrongMessage);
					}
					this._costUnit = value;
				}
			}
			public decimal Tax
			{
				get
				{
					return this._tax;
				}
				set
				{
					// Range rules live in Validation.ValidateTax; this setter only stores what
					// passes.
					Validation.ValidateTax(value);
					this._tax = value;
				}
			}
			public string Information
			{
				get
				{
					return this._information;
				}
				set
				{
					// Accepts 1 to 120 characters; an empty string is refused, so "" here always
					// means unset.
					if (value == "" || value.Length > 120)
					{
						throw new DatevXMLValidationFailedException(Resources.InformationSizeWrongMessage);
					}
					this._information = value;
				}
			}
        }
        /// <summary>
        /// Extends LedgerBase with currency and invoice ID, both required and validated in the
        /// constructor, plus payment, bank and party fields with their own format checks.
        /// </summary>
        public abstract class LedgerBase1 : LedgerBase
        {
            private string _bookingText = "";
            private decimal _exchangeRate;
            private string _vATID = "";
            private string _bankCode = "";
            private string _bankCountry = "";
            private string _iBAN = "";
            private string _swiftCode = "";
            private string _accountName = "";
            private decimal _discountPercentage;
            private string _invoiceId = "";
            private DateTime _paidAt;
            private DateTime _discountPaymentDate;
            private DateTime _paymentDate;
            /// <summary>
            /// Starts at -1, below the setter's lower bound of 10000, so a negative value means
            /// unset.
            /// </summary>
            private int _bpAccountNo = -1;
            private string _partyID = "";
            private string _bankAccount = "";
            private string _internationalInvoiceID = "";
			internal string CurrencyCode { get; } = "";
			internal string InvoiceID { get; } = "";
			public LedgerBase1(DateTime voucherDate, decimal amount, string currencyCode, string invoiceID) : base(voucherDate, amount)
			{
				Validation.ValidateCurrency(currencyCode);
				Validation.ValidateInvoiceID(invoiceID);
				this.CurrencyCode = currencyCode;
				this.InvoiceID = invoiceID;
			}

			public string BookingText
			{
				get
				{
					return this._bookingText;
				}
				set
				{
					if (value == "" || value.Length > 60)
					{
						throw new DatevXMLValidationFailedException(Resources.BookingTextSizeWrongMessage);
					}
					this._bookingText = value;
				}
			}

			public string PartyID
			{
				get
				{
					return this._partyID;
				}
				set
				{
					if (value == "" || value.Length > 15)
					{
						throw new DatevXMLValidationFailedException(Resources.PartyIdSizeWrongMessage);
					}
					this._partyID = value;
				}
			}

			public DateTime PaidAt
			{
				get
				{
					return this._paidAt;
				}
				set
				{
					Validation.ValidateDate(value);
					this._paidAt = value;
				}
			}
			public string InternationalInvoiceID
			{
				get
				{
					return this._internationalInvoiceID;
				}
				set
				{
					Validation.ValidateInvoiceID(value);
					this._internationalInvoiceID = value;
				}
			}
			public string VATID
			{
				get
				{
					return this._vATID;
				}
				set
				{
					// Anchored pattern: 1 to 15 characters of letters, digits, dots, spaces or
					// underscores, so "DE 123.45" passes and "DE-123" fails.
					Regex regex = new Regex("^[0-9a-zA-Z\\. _]{1,15}$");
					if (!regex.IsMatch(value))
					{
						throw new DatevXMLValidationFailedException(Resources.UstIdFormatWrongMessage);
					}
					this._vATID = value;
				}
			}

			public decimal ExchangeRate
			{
				get
				{
					return this._exchangeRate;
				}
				set
				{
					// The "0.000000#" format yields six or seven decimals; the anchored pattern
					// needs exactly six, so 1.5 ("1.500000") passes while 1.2345678 ("1.2345678")
					// fails, as does any integer part over four digits.
					string text = value.ToString("0.000000#").Replace(",", ".");
					Regex regex = new Regex("^[\\+\\-]?([1-9]\\d{0,3}|0)(\\.\\d{6})$");
					if (!regex.IsMatch(text))
					{
						throw new DatevXMLValidationFailedException(Resources.ExchangeRateSizeWrongMessage);
					}
					if (value == 0.0m)
					{
						throw new DatevXMLValidationFailedException(Resources.ExchangeRateNoZeroMessage);
					}
					this._exchangeRate = value;
				}
			}
			public string BankCode
			{
				get
				{
					return this._bankCode;
				}
				set
				{
					// Accepts a single digit 1 to 9 or 2 to 10 digits, so "0" alone fails while
					// "01" passes.
					Regex regex = new Regex("^([1-9]|[0-9]{2,10})$");
					if (!regex.IsMatch(value))
					{
						throw new DatevXMLValidationFailedException(Resources.BankingCodeFormatWrongMessage);
					}
					this._bankCode = value;
				}
			}

			public string BankAccount
			{
				get
				{
					return this._bankAccount;
				}
				set
				{
					if (value == "" || value.Length > 30)
					{
						throw new DatevXMLValidationFailedException(Resources.BankingAccountSizeWrongMessage);
					}
					this._bankAccount = value;
				}
			}
			public string BankCountry
			{
				get
				{
					return this._bankCountry;
				}
				set
				{
					Validation.ValidateCountry(value);
					this._bankCountry = value;
				}
			}

			public string IBAN
			{
				get
				{
					return this._iBAN;
				}
				set
				{
					// Two uppercase letters, two digits, then 11 to 30 letters or digits, so
					// accepted lengths run from 15 to 34 characters with no spaces.
					Regex regex = new Regex("^([A-Z]{2}\\d\\d([A-Za-z0-9]){11,30})$");
					if (!regex.IsMatch(value))
					{
						throw new DatevXMLValidationFailedException(Resources.IBANFormatWrongMessage);
					}
					this._iBAN = value;
				}
			}
			public string SwiftCode
			{
				get
				{
					return this._swiftCode;
				}
				set
				{
					// Six uppercase letters, two letters or digits, then up to three more, giving
					// 8 to 11 characters; lowercase input fails.
					Regex regex = new Regex("^([A-Z]{4}[A-Z]{2}([A-Z0-9]){2}([A-Z0-9]){0,3})$");
					if (!regex.IsMatch(value))
					{
						throw new DatevXMLValidationFailedException(Resources.SwiftCodeFormatWrongMessage);
					}
					this._swiftCode = value;
				}
			}
			public string AccountName
			{
				get
				{
					return this._accountName;
				}
				set
				{
					if (value == "" || value.Length > 40)
					{
						throw new DatevXMLValidationFailedException(Resources.AccountNameSizeWrongMessage);
					}
					this._accountName = value;
				}
			}
			public decimal DiscountPercentage
			{
				get
				{
					return this._discountPercentage;
				}
				set
				{
					// Formatted with two or three decimals and tested with an anchored two-decimal
					// pattern: 3 becomes "3.00" and passes, 2.125 stays "2.125" and fails, and 100
					// fails for its three-digit integer part.
					string text = value.ToString("#.00#").Replace(",", ".");
					Regex regex = new Regex("^[\\+\\-]?([1-9]\\d{0,1}|0)(\\.\\d{2})$");
					if (!regex.IsMatch(text))
					{
						throw new DatevXMLValidationFailedException(Resources.ScontoSizeWrongMessage);
					}
					this._discountPercentage = value;
				}
			}

			public DateTime DiscountPaymentDate
			{
				get
				{
					return this._discountPaymentDate;
				}
				set
				{
					Validation.ValidateDate(value);
					this._discountPaymentDate = value;
				}
			}
			public DateTime PaymentDate
			{
				get
				{
					return this._paymentDate;
				}
				set
				{
					Validation.ValidateDate(value);
					this._paymentDate = value;
				}
			}
			public int BpAccountNo
			{
				get
				{
					return this._bpAccountNo;
				}
				set
				{
					// Accepts 10000 to 999999999, so four-digit numbers are refused.
					if (value < 10000 || value > 999999999)
					{
						throw new DatevXMLValidationFailedException(Resources.BpAccountNoSizeWrongMessage);
					}
					this._bpAccountNo = value;
				}
			}
        }

		/// <summary>
		/// Carries the mapped entries and their amount total from WriteCashLedgersToDatevXML back
		/// to WriteToDatevXML.
		/// </summary>
		internal struct WriteCashLedgersToDatevXMLResult
		{
			public decimal SumAmount;

			public List<@base> DatevCashLedgers;
		}
		/// <summary>
		/// Written unchanged into the xml_data field of every generated ledger import, next to
		/// VERSION in the version field.
		/// </summary>
		private const string XMLDATA = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug";
		private const string VERSION = "5.0";
    }
}
