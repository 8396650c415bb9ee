/*
 * Numeric accounting-purpose codes; the last two names alias 0, so they compare equal to
 * IndependentFromAccounting.
 */
namespace Ixnovia.Company.Datev.Rewe.Writer
{
    public enum AccountingPurpose
    {
        IndependentFromAccounting = 0,
        CommercialLaw = 50,
        TaxLaw = 30,
        IFRS = 64,
        Calculation = 40,
        _0_Standardauswertung = IndependentFromAccounting,
        CreditorMasterData = IndependentFromAccounting, // business partners file: not written
    }
}
