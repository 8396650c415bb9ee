namespace Ixnovia.Company.Datev.Rewe.Writer
{
    /// <summary>
    /// Buchungssatzart (Code)	Enum
    /// </summary>
    public enum AccountingTransactionType
    {
        RegularAccounting = 1,
        AnnualFinancialStatement = 2,
        _1_Entwurf = RegularAccounting,
        Documents = RegularAccounting, // business partners file: not written
    }
}
