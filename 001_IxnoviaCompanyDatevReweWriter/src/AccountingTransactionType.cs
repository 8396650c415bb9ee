namespace Ixnovia.Company.Datev.Rewe.Writer
{
    /// <summary>
    /// Buchungssatzart (Code)	Enum
    /// </summary>
    public enum AccountingTransactionType
    {
        RegularAccounting = 1,
        AnnualFinancialStatement = 2,
    }
}
