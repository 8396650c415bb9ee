namespace Ixnovia.Company.Datev.Rewe.Writer
{
    /// <summary>
    /// DataCategoryID 
    /// Datenkategoriekennzeichnung. (Kategorienname) Integer
    /// Adressen 			16
    /// KontenBeschriftungen 20
    /// BEWEGUNGSDATEN 		21
    /// </summary>
    public enum DataCategoryID
    {
        AccountingSequence = 21,
        AccountsDescriptions = 20,
        Businesspartners = 16,
        _21_Buchungsstapel = AccountingSequence,
        creditors = Businesspartners,
    }
}
