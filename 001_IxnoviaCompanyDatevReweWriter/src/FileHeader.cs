/*
 * Holds the values for the first header line of an export file. GetHeaderLine1 treats the file as
 * an accounting-record file as soon as DateFrom or DateTo is set, and only then writes the dates,
 * Description, transaction type, purpose, Comitted, CurrencyCode and ApplicationInformation;
 * otherwise those fields are written empty. Validate rejects a zero AdvisorNumber or ClientNumber.
 * When asked to check the date range, it also requires the transaction type, Comitted and both
 * dates, with DateFrom not after DateTo and both in the same year.
 */
using System;
using System.Diagnostics;

namespace Ixnovia.Company.Datev.Rewe.Writer

{
    public class FileHeader
    {
        public int AdvisorNumber { get; set; } = 0;
        public string ApplicationInformation { get; set; } = null;
        public int ClientNumber { get; set; } = 0;
        public string CurrencyCode { get; set; } = null;
        /// <summary>
        /// Picks which column mappings are written, and its Description attribute becomes the
        /// second header field.
        /// </summary>
        public CSVFormatVersionNumber CSVFormatVersionNumber { get; set; } = CSVFormatVersionNumber.v7_00;
        public string Description { get; set; } = null;
        public string ExportedBy { get; set; } = null;
        public int LedgerAccountsLength { get; set; } = 0;
        public string Origin { get; set; } = null;

        #region for Accounting Record File only
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AccountingPurpose? _accountingPurpose = null;
        public AccountingPurpose? AccountingPurpose
        {
            get
            {
                return _accountingPurpose;
            }

            set
            {
                _accountingPurpose = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AccountingTransactionType? _accountingTransactionType = null;
        public AccountingTransactionType? AccountingTransactionType
        {
            get
            {
                return _accountingTransactionType;
            }

            set
            {
                _accountingTransactionType = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _comitted = null;
        public int? Comitted
        {
            get
            {
                return _comitted;
            }
            set
            {
                _comitted = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DataCategoryID? _dataCategoryID = null;
        /// <summary>
        /// Its integer value is the third header field and picks the format name; null or any value
        /// other than the three handled ones makes writing throw.
        /// </summary>
        public DataCategoryID? DataCategoryID
        {
            get
            {
                return _dataCategoryID;
            }
            set
            {
                _dataCategoryID = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _dateFrom = null;
        /// <summary>
        /// Setting either this or DateTo switches the header to the accounting-record layout; it is
        /// written as yyyyMMdd.
        /// </summary>
        public DateTime? DateFrom
        {
            get
            {
                return _dateFrom;
            }
            set
            {
                _dateFrom = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _dateTo = null;
        public DateTime? DateTo
        {
            get
            {
                return _dateTo;
            }
            set
            {
                _dateTo = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _fiscalYearBegin = null;
        /// <summary>
        /// Written as yyyyMMdd whether or not the file is an accounting-record file; null gives an
        /// empty field.
        /// </summary>
        public DateTime? FiscalYearBegin
        {
            get
            {
                return _fiscalYearBegin;
            }
            set
            {
                _fiscalYearBegin = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _formatVersion = null;
        /// <summary>
        /// Written unquoted through ToString, so null leaves the field empty.
        /// </summary>
        public int? FormatVersion
        {
            get
            {
                return _formatVersion;
            }
            set
            {
                _formatVersion = value;
            }
        }
        #endregion
    }
}
