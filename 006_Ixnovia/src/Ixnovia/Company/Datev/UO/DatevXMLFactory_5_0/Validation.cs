using System;
using System.Text.RegularExpressions;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    using DatevXMLValidationFailedException = DatevXMLFactory.DatevXMLValidationFailedException;

    /// <summary>
    /// Prüft die Werte, die mehrere Klassen der Rechnung und des Kassenbuchs gemeinsam haben, nach den Typen
    /// der DATEV-XML-Formate. Jede Prüfung wirft eine <see cref="DatevXMLValidationFailedException"/> bei einem
    /// Wert, den das Format nicht annimmt.
    /// </summary>
    internal static class Validation
    {
        /// <summary>
        /// Ein Betrag hat höchstens 10 Stellen vor und 2 Stellen hinter dem Komma. Er darf 0 oder negativ (Gutschrift) sein.
        /// </summary>
        internal static void ValidateAmount(decimal amount)
        {
            if (Math.Abs(amount) >= 10000000000m || decimal.Round(amount, 2) != amount)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationAmountMessage);
            }
        }

        /// <summary>
        /// Das Land ist das zweistellige Kennzeichen nach ISO 3166 in Großbuchstaben, z. B. DE.
        /// </summary>
        internal static void ValidateCountry(string country)
        {
            if (country == null || !Regex.IsMatch(country, @"^[A-Z]{2}$"))
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationCountryMessage);
            }
        }

        /// <summary>
        /// Die Währung ist der dreistellige Code nach ISO 4217 in Großbuchstaben, z. B. EUR.
        /// </summary>
        internal static void ValidateCurrency(string currency)
        {
            if (currency == null || !Regex.IsMatch(currency, @"^[A-Z]{3}$"))
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationCurrencyMessage);
            }
        }

        /// <summary>
        /// Ein Datum muss angegeben sein; der Standardwert (01.01.0001) und Daten vor 1900 werden abgelehnt.
        /// </summary>
        internal static void ValidateDate(DateTime date)
        {
            if (date.Year < 1900)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationDateMessage);
            }
        }

        /// <summary>
        /// Eine Rechnungs- oder Bezugsnummer hat 1 bis 36 Zeichen aus 0-9, a-z, A-Z und $ % &amp; * + - /,
        /// den Zeichen, die DATEV für eine Belegnummer annimmt.
        /// </summary>
        internal static void ValidateInvoiceID(string invoiceID)
        {
            if (invoiceID == null || !Regex.IsMatch(invoiceID, @"^[0-9a-zA-Z$%&*+\-/]{1,36}$"))
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationInvoiceIDMessage);
            }
        }

        /// <summary>
        /// Ein Prozentsatz (Steuersatz einer Zeile, Bonus, Skonto, Rabatt) liegt zwischen 0 und 100 und hat höchstens
        /// 2 Stellen hinter dem Komma.
        /// </summary>
        internal static void ValidatePercentage(decimal percentage)
        {
            if (percentage < 0m || percentage > 100m || decimal.Round(percentage, 2) != percentage)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationPercentageMessage);
            }
        }

        /// <summary>
        /// Der Steuersatz eines Kassenbuchsatzes liegt zwischen 0 und 99,99 und hat höchstens 2 Stellen hinter dem Komma.
        /// </summary>
        internal static void ValidateTax(decimal tax)
        {
            if (tax < 0m || tax >= 100m || decimal.Round(tax, 2) != tax)
            {
                throw new DatevXMLValidationFailedException(Properties.Resources.ValidationTaxMessage);
            }
        }
    }
}
