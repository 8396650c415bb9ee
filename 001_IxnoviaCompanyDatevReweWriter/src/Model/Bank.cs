using System;

namespace Ixnovia.Company.Datev.Rewe.Model.V1
{
    /// <summary>
    /// A bank account of a business partner (Bankverbindung 1-10 of a Debitoren/Kreditoren file).
    /// </summary>
    public class Bank
    {
        public string BankCode { get; set; } = null;
        public string BankName { get; set; } = null;
        public string BankAccountNumber { get; set; } = null;
        public string CountryCode { get; set; } = null;
        public string Iban { get; set; } = null;
        public string Bic { get; set; } = null;
        public string DifferingAccountHolder { get; set; } = null;
        public string SignMaingBankingConnection { get; set; } = null;
        public DateTime? ValidFrom { get; set; } = null;
        public DateTime? ValidTo { get; set; } = null;
    }
}
