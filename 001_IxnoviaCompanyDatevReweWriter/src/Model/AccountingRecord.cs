using System;
using System.Collections.Generic;

namespace Ixnovia.Company.Datev.Rewe.Model.V1
{
    /// <summary>
    /// One booking of a Datev accounting record file (Buchungsstapel). A null value leaves its field empty.
    /// </summary>
    public class AccountingRecord
    {
        public decimal Amount { get; set; } = 0;
        public string DebitCreditIdentifier { get; set; } = null;
        public string CurrencyCode { get; set; } = null;
        public decimal? ExchangeRate { get; set; } = null;
        public decimal? BaseAmount { get; set; } = null;
        public string BaseCurrencyCode { get; set; } = null;
        public int AccountNo { get; set; } = 0;
        public int ContraAccountNo { get; set; } = 0;
        public string AccountingTransactionKey { get; set; } = null;
        public DateTime Date { get; set; }
        public string DocumentField1 { get; set; } = null;
        public string DocumentField2 { get; set; } = null;
        public decimal? CashDiscount { get; set; } = null;
        public string Text { get; set; } = null;
        public string DocumentLink { get; set; } = null;
        public List<AccountingRecordInfo> DocumentInfos { get; set; } = new List<AccountingRecordInfo>();
        public string Cost1Field { get; set; } = null;
        public string Cost2Field { get; set; } = null;
        public decimal? CostQuantity { get; set; } = null;
        public string EuVatId { get; set; } = null;
        public decimal? EuTaxRate { get; set; } = null;
        public int? CasesRelatedToGoodsAndServices { get; set; } = null;
        public int? AdditionalFunctionsForGoodsAndServices { get; set; } = null;
        public List<AccountingRecordInfo> AdditionalInfos { get; set; } = new List<AccountingRecordInfo>();
        public string OrderNumber { get; set; } = null;
        public DateTime? CostDate { get; set; } = null;
        public string SepaMandateReference { get; set; } = null;
        public int? Committed { get; set; } = null;
        public DateTime? DeliveryDate { get; set; } = null;
        public DateTime? TaxPeriodDate { get; set; } = null;

        #region format 7.00 only
        public DateTime? DueDate { get; set; } = null;
        public string GeneralReversal { get; set; } = null;
        public decimal? VATRate { get; set; } = null;
        public string Country { get; set; } = null;
        #endregion
    }
}
