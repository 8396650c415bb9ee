/*
 * Describes the column layout of a booking-record CSV export for format versions v5_10 and v7_00,
 * and writes lists of AccountingRecord with it. InitCSVModelMappings fills the inherited
 * CSVModelMappings list in column order. Each column name is paired with a model property, or,
 * where the records supply no value, with an empty name and IsNotSupported set.
 * AddCSVInfoFieldMappings adds two repeating blocks of type/content pairs. WriteFile validates the
 * header and passes the mappings and records to the base writer. The HandlePropertyByMethod
 * override resolves the DocumentInfos and AdditionalInfos columns by picking one entry of the
 * record's info list per column.
 */
using System;
using System.Collections.Generic;
using Ixnovia.Company.Datev.Rewe.Model.V1;

namespace Ixnovia.Company.Datev.Rewe.Writer
{

    public class AccountingFileWriter : FileWriterAbstract
    {
        private const string BelegInfoPrefix = "Beleginfo";
        private const string ZusatzInfoPrefix = "Zusatzinfo";

        public AccountingFileWriter()
        {

        }

        /// <summary>
        /// Each mapping gets one AddFieldVersionInfo call per version with the same position in
        /// both. Columns 117 to 120 differ: they get only a v7_00 call. Positions run without gaps
        /// from 1 to 120, counting the two repeating blocks. The optional type argument chooses how
        /// a value is formatted: Number, Date, BookingDate, or Decimal with 2, 4 or 6 places. Calls
        /// without it pass no type at all.
        /// </summary>
        protected override void InitCSVModelMappings()
        {
            // The column name excludes the debit/credit flag. That flag comes from the separate
            // DebitCreditIdentifier property at position 2, so the amount and its direction are
            // two record properties.
            CSVModelMapping amountMapping = new CSVModelMapping("Umsatz (ohne Soll/Haben-Kz)", "Amount");

            AddFieldVersionInfo(amountMapping, CSVFormatVersionNumber.v5_10, 1, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(amountMapping, CSVFormatVersionNumber.v7_00, 1, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(amountMapping);

            // Registered without a field type, unlike the numeric columns around it.
            CSVModelMapping debitCreditIdentifierMapping = new CSVModelMapping("Soll/Haben-Kennzeichen", "DebitCreditIdentifier");

            AddFieldVersionInfo(debitCreditIdentifierMapping, CSVFormatVersionNumber.v5_10, 2);
            AddFieldVersionInfo(debitCreditIdentifierMapping, CSVFormatVersionNumber.v7_00, 2);

            CSVModelMappings.Add(debitCreditIdentifierMapping);

            // The currency code of the amount. The base amount at 5 carries its own currency code
            // at 6.
            CSVModelMapping currencyCodeMapping = new CSVModelMapping("WKZ Umsatz", "CurrencyCode");

            AddFieldVersionInfo(currencyCodeMapping, CSVFormatVersionNumber.v5_10, 3);
            AddFieldVersionInfo(currencyCodeMapping, CSVFormatVersionNumber.v7_00, 3);

            CSVModelMappings.Add(currencyCodeMapping);

            // The exchange rate is the only column here with six decimal places. Amount, base
            // amount, cash discount and the EU tax rate use two.
            CSVModelMapping exchangeRateMapping = new CSVModelMapping("Kurs", "ExchangeRate");

            AddFieldVersionInfo(exchangeRateMapping, CSVFormatVersionNumber.v5_10, 4, DatevCSVFieldType.Decimal_6DPs);
            AddFieldVersionInfo(exchangeRateMapping, CSVFormatVersionNumber.v7_00, 4, DatevCSVFieldType.Decimal_6DPs);

            CSVModelMappings.Add(exchangeRateMapping);

            CSVModelMapping baseAmountMapping = new CSVModelMapping("Basis-Umsatz", "BaseAmount");

            AddFieldVersionInfo(baseAmountMapping, CSVFormatVersionNumber.v5_10, 5, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(baseAmountMapping, CSVFormatVersionNumber.v7_00, 5, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(baseAmountMapping);

            CSVModelMapping baseCurrencyCodeMapping = new CSVModelMapping("WKZ Basis-Umsatz", "BaseCurrencyCode");

            AddFieldVersionInfo(baseCurrencyCodeMapping, CSVFormatVersionNumber.v5_10, 6);
            AddFieldVersionInfo(baseCurrencyCodeMapping, CSVFormatVersionNumber.v7_00, 6);

            CSVModelMappings.Add(baseCurrencyCodeMapping);

            // Account and contra account are both typed Number in both versions.
            CSVModelMapping accountNoMapping = new CSVModelMapping("Konto", "AccountNo");

            AddFieldVersionInfo(accountNoMapping, CSVFormatVersionNumber.v5_10, 7, DatevCSVFieldType.Number);
            AddFieldVersionInfo(accountNoMapping, CSVFormatVersionNumber.v7_00, 7, DatevCSVFieldType.Number);

            CSVModelMappings.Add(accountNoMapping);

            CSVModelMapping contraAccountNoMapping = new CSVModelMapping("Gegenkonto (ohne BU-Schlüssel)", "ContraAccountNo");

            AddFieldVersionInfo(contraAccountNoMapping, CSVFormatVersionNumber.v5_10, 8, DatevCSVFieldType.Number);
            AddFieldVersionInfo(contraAccountNoMapping, CSVFormatVersionNumber.v7_00, 8, DatevCSVFieldType.Number);

            CSVModelMappings.Add(contraAccountNoMapping);

            // No field type is passed, so this key is not formatted as a Number, unlike the
            // account columns before it.
            CSVModelMapping accountingTransactionKeyMapping = new CSVModelMapping("BU-Schlüssel", "AccountingTransactionKey");

            AddFieldVersionInfo(accountingTransactionKeyMapping, CSVFormatVersionNumber.v5_10, 9);
            AddFieldVersionInfo(accountingTransactionKeyMapping, CSVFormatVersionNumber.v7_00, 9);

            CSVModelMappings.Add(accountingTransactionKeyMapping);

            // Only the document date uses BookingDate. Every other date column (93, 104, 111 and
            // 115 to 117) uses Date, so changing this type does not touch them.
            CSVModelMapping dateMapping = new CSVModelMapping("Belegdatum", "Date");

            AddFieldVersionInfo(dateMapping, CSVFormatVersionNumber.v5_10, 10, DatevCSVFieldType.BookingDate);
            AddFieldVersionInfo(dateMapping, CSVFormatVersionNumber.v7_00, 10, DatevCSVFieldType.BookingDate);

            CSVModelMappings.Add(dateMapping);

            // The two document fields are plain columns at 11 and 12 with no type argument.
            CSVModelMapping documentField1Mapping = new CSVModelMapping("Belegfeld 1", "DocumentField1");

            AddFieldVersionInfo(documentField1Mapping, CSVFormatVersionNumber.v5_10, 11);
            AddFieldVersionInfo(documentField1Mapping, CSVFormatVersionNumber.v7_00, 11);

            CSVModelMappings.Add(documentField1Mapping);

            CSVModelMapping documentField2Mapping = new CSVModelMapping("Belegfeld 2", "DocumentField2");

            AddFieldVersionInfo(documentField2Mapping, CSVFormatVersionNumber.v5_10, 12);
            AddFieldVersionInfo(documentField2Mapping, CSVFormatVersionNumber.v7_00, 12);

            CSVModelMappings.Add(documentField2Mapping);

            CSVModelMapping cashDiscountMapping = new CSVModelMapping("Skonto", "CashDiscount");

            AddFieldVersionInfo(cashDiscountMapping, CSVFormatVersionNumber.v5_10, 13, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(cashDiscountMapping, CSVFormatVersionNumber.v7_00, 13, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(cashDiscountMapping);

            // Booking text at 14, also registered without a type.
            CSVModelMapping textMapping = new CSVModelMapping("Buchungstext", "Text");

            AddFieldVersionInfo(textMapping, CSVFormatVersionNumber.v5_10, 14);
            AddFieldVersionInfo(textMapping, CSVFormatVersionNumber.v7_00, 14);

            CSVModelMappings.Add(textMapping);

            // This is the first of the columns with an empty property name, so no AccountingRecord
            // property supplies them. They are still added in sequence so the list covers every
            // position from 1 to 120.
            CSVModelMapping postingLockMapping = new CSVModelMapping("Postensperre", "");
            postingLockMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(postingLockMapping, CSVFormatVersionNumber.v5_10, 15, DatevCSVFieldType.Number);
            AddFieldVersionInfo(postingLockMapping, CSVFormatVersionNumber.v7_00, 15, DatevCSVFieldType.Number);

            CSVModelMappings.Add(postingLockMapping);

            CSVModelMapping diverseAdressnummerMapping = new CSVModelMapping("Diverse Adressnummer", "");
            diverseAdressnummerMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(diverseAdressnummerMapping, CSVFormatVersionNumber.v5_10, 16);
            AddFieldVersionInfo(diverseAdressnummerMapping, CSVFormatVersionNumber.v7_00, 16);

            CSVModelMappings.Add(diverseAdressnummerMapping);

            CSVModelMapping businessPartnerBankMapping = new CSVModelMapping("Geschäftspartnerbank", "");
            businessPartnerBankMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(businessPartnerBankMapping, CSVFormatVersionNumber.v5_10, 17, DatevCSVFieldType.Number);
            AddFieldVersionInfo(businessPartnerBankMapping, CSVFormatVersionNumber.v7_00, 17, DatevCSVFieldType.Number);

            CSVModelMappings.Add(businessPartnerBankMapping);

            CSVModelMapping sachverhaltMapping = new CSVModelMapping("Sachverhalt", "");
            sachverhaltMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(sachverhaltMapping, CSVFormatVersionNumber.v5_10, 18, DatevCSVFieldType.Number);
            AddFieldVersionInfo(sachverhaltMapping, CSVFormatVersionNumber.v7_00, 18, DatevCSVFieldType.Number);

            CSVModelMappings.Add(sachverhaltMapping);

            CSVModelMapping zinssperreMapping = new CSVModelMapping("Zinssperre", "");
            zinssperreMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(zinssperreMapping, CSVFormatVersionNumber.v5_10, 19, DatevCSVFieldType.Number);
            AddFieldVersionInfo(zinssperreMapping, CSVFormatVersionNumber.v7_00, 19, DatevCSVFieldType.Number);

            CSVModelMappings.Add(zinssperreMapping);

            // Position 20 is the last single column before the first repeating block.
            CSVModelMapping documentLinkMapping = new CSVModelMapping("Beleglink", "DocumentLink");

            AddFieldVersionInfo(documentLinkMapping, CSVFormatVersionNumber.v5_10, 20);
            AddFieldVersionInfo(documentLinkMapping, CSVFormatVersionNumber.v7_00, 20);

            CSVModelMappings.Add(documentLinkMapping);

            // Adds 8 type/content pairs for DocumentInfos starting at 21. The pairs take 16
            // positions, 21 to 36 (21 + 2 × 8 = 37), which is why the next single column is
            // registered at 37. These block columns carry the property name DocumentInfos, so
            // their values come through HandlePropertyByMethod.
            AddCSVInfoFieldMappings(21, 8, "Beleginfo - Art ", "Beleginfo - Inhalt ", "DocumentInfos", CSVFormatVersionNumber.v5_10);
            // The v7_00 call repeats the same start and count. Changing one call without the other
            // gives the two versions different positions for every column from 21 on.
            AddCSVInfoFieldMappings(21, 8, "Beleginfo - Art ", "Beleginfo - Inhalt ", "DocumentInfos", CSVFormatVersionNumber.v7_00);

            // Cost1Field and Cost2Field follow directly after the DocumentInfos block, at 37 and
            // 38.
            CSVModelMapping cost1FieldMapping = new CSVModelMapping("KOST1 - Kostenstelle", "Cost1Field");

            AddFieldVersionInfo(cost1FieldMapping, CSVFormatVersionNumber.v5_10, 37);
            AddFieldVersionInfo(cost1FieldMapping, CSVFormatVersionNumber.v7_00, 37);

            CSVModelMappings.Add(cost1FieldMapping);

            CSVModelMapping cost2FieldMapping = new CSVModelMapping("KOST2 - Kostenstelle", "Cost2Field");

            AddFieldVersionInfo(cost2FieldMapping, CSVFormatVersionNumber.v5_10, 38);
            AddFieldVersionInfo(cost2FieldMapping, CSVFormatVersionNumber.v7_00, 38);

            CSVModelMappings.Add(cost2FieldMapping);

            // Kost-Menge is the only column whose format differs between versions: two decimal
            // places in v5_10 and four in v7_00.
            CSVModelMapping costQuantityMapping = new CSVModelMapping("Kost-Menge", "CostQuantity");

            AddFieldVersionInfo(costQuantityMapping, CSVFormatVersionNumber.v5_10, 39, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(costQuantityMapping, CSVFormatVersionNumber.v7_00, 39, DatevCSVFieldType.Decimal_4DPs);

            CSVModelMappings.Add(costQuantityMapping);

            // The EU VAT id is a plain column, and the EU tax rate at 41 is Decimal_2DPs.
            CSVModelMapping euVatIdMapping = new CSVModelMapping("EU-Land u. UStID", "EuVatId");

            AddFieldVersionInfo(euVatIdMapping, CSVFormatVersionNumber.v5_10, 40);
            AddFieldVersionInfo(euVatIdMapping, CSVFormatVersionNumber.v7_00, 40);

            CSVModelMappings.Add(euVatIdMapping);

            CSVModelMapping euTaxRateMapping = new CSVModelMapping("EU-Steuersatz", "EuTaxRate");

            AddFieldVersionInfo(euTaxRateMapping, CSVFormatVersionNumber.v5_10, 41, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(euTaxRateMapping, CSVFormatVersionNumber.v7_00, 41, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(euTaxRateMapping);

            CSVModelMapping taxRateTypeMapping = new CSVModelMapping("Abw. Versteuerungsart", "");
            taxRateTypeMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(taxRateTypeMapping, CSVFormatVersionNumber.v5_10, 42);
            AddFieldVersionInfo(taxRateTypeMapping, CSVFormatVersionNumber.v7_00, 42);

            CSVModelMappings.Add(taxRateTypeMapping);

            // Unlike the similarly named column at 18, this one is fed from the record, as a
            // Number. Its companion at 44 is fed the same way.
            CSVModelMapping sachverhaltLLMapping = new CSVModelMapping("Sachverhalt L + L", "CasesRelatedToGoodsAndServices");

            AddFieldVersionInfo(sachverhaltLLMapping, CSVFormatVersionNumber.v5_10, 43, DatevCSVFieldType.Number);
            AddFieldVersionInfo(sachverhaltLLMapping, CSVFormatVersionNumber.v7_00, 43, DatevCSVFieldType.Number);

            CSVModelMappings.Add(sachverhaltLLMapping);

            CSVModelMapping funktionserganzungLLMapping = new CSVModelMapping("Funktionsergänzung L+L", "AdditionalFunctionsForGoodsAndServices");

            AddFieldVersionInfo(funktionserganzungLLMapping, CSVFormatVersionNumber.v5_10, 44, DatevCSVFieldType.Number);
            AddFieldVersionInfo(funktionserganzungLLMapping, CSVFormatVersionNumber.v7_00, 44, DatevCSVFieldType.Number);

            CSVModelMappings.Add(funktionserganzungLLMapping);

            // The three columns at 45 to 47 have empty property names and are marked
            // IsNotSupported.
            CSVModelMapping bu49HauptfunktionstypMapping = new CSVModelMapping("BU 49 Hauptfunktionstyp", "");
            bu49HauptfunktionstypMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(bu49HauptfunktionstypMapping, CSVFormatVersionNumber.v5_10, 45, DatevCSVFieldType.Number);
            AddFieldVersionInfo(bu49HauptfunktionstypMapping, CSVFormatVersionNumber.v7_00, 45, DatevCSVFieldType.Number);

            CSVModelMappings.Add(bu49HauptfunktionstypMapping);

            CSVModelMapping bu49HauptfunktionsnummerMapping = new CSVModelMapping("BU 49 Hauptfunktionsnummer", "");
            bu49HauptfunktionsnummerMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(bu49HauptfunktionsnummerMapping, CSVFormatVersionNumber.v5_10, 46, DatevCSVFieldType.Number);
            AddFieldVersionInfo(bu49HauptfunktionsnummerMapping, CSVFormatVersionNumber.v7_00, 46, DatevCSVFieldType.Number);

            CSVModelMappings.Add(bu49HauptfunktionsnummerMapping);

            CSVModelMapping bu49FunktionserganzungMapping = new CSVModelMapping("BU 49 Funktionsergänzung", "");
            bu49FunktionserganzungMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(bu49FunktionserganzungMapping, CSVFormatVersionNumber.v5_10, 47, DatevCSVFieldType.Number);
            AddFieldVersionInfo(bu49FunktionserganzungMapping, CSVFormatVersionNumber.v7_00, 47, DatevCSVFieldType.Number);

            CSVModelMappings.Add(bu49FunktionserganzungMapping);

            // Adds 20 type/content pairs for AdditionalInfos starting at 48. They occupy 48 to 87
            // (48 + 2 × 20 = 88), so the next single column is at 88. Both versions use the same
            // start and count.
            AddCSVInfoFieldMappings(48, 20, "Zusatzinformation - Art ", "Zusatzinformation- Inhalt", "AdditionalInfos", CSVFormatVersionNumber.v5_10);
            AddCSVInfoFieldMappings(48, 20, "Zusatzinformation - Art ", "Zusatzinformation- Inhalt", "AdditionalInfos", CSVFormatVersionNumber.v7_00);

            // Positions 88 to 94 are all columns without a model property, with mixed Number,
            // Decimal_2DPs and Date types.
            CSVModelMapping stueckMapping = new CSVModelMapping("Stück", "");
            stueckMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(stueckMapping, CSVFormatVersionNumber.v5_10, 88, DatevCSVFieldType.Number);
            AddFieldVersionInfo(stueckMapping, CSVFormatVersionNumber.v7_00, 88, DatevCSVFieldType.Number);

            CSVModelMappings.Add(stueckMapping);

            CSVModelMapping gewichtMapping = new CSVModelMapping("Gewicht", "");
            gewichtMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(gewichtMapping, CSVFormatVersionNumber.v5_10, 89, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(gewichtMapping, CSVFormatVersionNumber.v7_00, 89, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(gewichtMapping);

            CSVModelMapping zahlweiseMapping = new CSVModelMapping("Zahlweise", "");
            zahlweiseMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(zahlweiseMapping, CSVFormatVersionNumber.v5_10, 90, DatevCSVFieldType.Number);
            AddFieldVersionInfo(zahlweiseMapping, CSVFormatVersionNumber.v7_00, 90, DatevCSVFieldType.Number);

            CSVModelMappings.Add(zahlweiseMapping);

            CSVModelMapping forderungsartMapping = new CSVModelMapping("Forderungsart", "");
            forderungsartMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(forderungsartMapping, CSVFormatVersionNumber.v5_10, 91);
            AddFieldVersionInfo(forderungsartMapping, CSVFormatVersionNumber.v7_00, 91);

            CSVModelMappings.Add(forderungsartMapping);

            CSVModelMapping veranlagungsjahrMapping = new CSVModelMapping("Veranlagungsjahr", "");
            veranlagungsjahrMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(veranlagungsjahrMapping, CSVFormatVersionNumber.v5_10, 92, DatevCSVFieldType.Number);
            AddFieldVersionInfo(veranlagungsjahrMapping, CSVFormatVersionNumber.v7_00, 92, DatevCSVFieldType.Number);

            CSVModelMappings.Add(veranlagungsjahrMapping);

            CSVModelMapping zugeordneteFaelligkeitMapping = new CSVModelMapping("Zugeordnete Fälligkeit", "");
            zugeordneteFaelligkeitMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(zugeordneteFaelligkeitMapping, CSVFormatVersionNumber.v5_10, 93, DatevCSVFieldType.Date);
            AddFieldVersionInfo(zugeordneteFaelligkeitMapping, CSVFormatVersionNumber.v7_00, 93, DatevCSVFieldType.Date);

            CSVModelMappings.Add(zugeordneteFaelligkeitMapping);

            CSVModelMapping skontoartMapping = new CSVModelMapping("Skontotyp", "");
            skontoartMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(skontoartMapping, CSVFormatVersionNumber.v5_10, 94, DatevCSVFieldType.Number);
            AddFieldVersionInfo(skontoartMapping, CSVFormatVersionNumber.v7_00, 94, DatevCSVFieldType.Number);

            CSVModelMappings.Add(skontoartMapping);

            // OrderNumber at 95 is the only record-fed column between 88 and 103.
            CSVModelMapping orderNumberMapping = new CSVModelMapping("Auftragsnummer", "OrderNumber");

            AddFieldVersionInfo(orderNumberMapping, CSVFormatVersionNumber.v5_10, 95);
            AddFieldVersionInfo(orderNumberMapping, CSVFormatVersionNumber.v7_00, 95);

            CSVModelMappings.Add(orderNumberMapping);

            CSVModelMapping buchungstypMapping = new CSVModelMapping("Buchungstyp", "");
            buchungstypMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(buchungstypMapping, CSVFormatVersionNumber.v5_10, 96);
            AddFieldVersionInfo(buchungstypMapping, CSVFormatVersionNumber.v7_00, 96);

            CSVModelMappings.Add(buchungstypMapping);

            CSVModelMapping ustSchlusselAnzahlungenMapping = new CSVModelMapping("Ust-Schlüssel (Anzahlungen)", "");
            ustSchlusselAnzahlungenMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(ustSchlusselAnzahlungenMapping, CSVFormatVersionNumber.v5_10, 97, DatevCSVFieldType.Number);
            AddFieldVersionInfo(ustSchlusselAnzahlungenMapping, CSVFormatVersionNumber.v7_00, 97, DatevCSVFieldType.Number);

            CSVModelMappings.Add(ustSchlusselAnzahlungenMapping);

            CSVModelMapping euLandAnzahlungenMapping = new CSVModelMapping("EU - Land(Anzahlungen)", "");
            euLandAnzahlungenMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(euLandAnzahlungenMapping, CSVFormatVersionNumber.v5_10, 98);
            AddFieldVersionInfo(euLandAnzahlungenMapping, CSVFormatVersionNumber.v7_00, 98);

            CSVModelMappings.Add(euLandAnzahlungenMapping);

            CSVModelMapping sachverhaltLlAnzahlungenMapping = new CSVModelMapping("Sachverhalt L+L (Anzahlungen)", "");
            sachverhaltLlAnzahlungenMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(sachverhaltLlAnzahlungenMapping, CSVFormatVersionNumber.v5_10, 99, DatevCSVFieldType.Number);
            AddFieldVersionInfo(sachverhaltLlAnzahlungenMapping, CSVFormatVersionNumber.v7_00, 99, DatevCSVFieldType.Number);

            CSVModelMappings.Add(sachverhaltLlAnzahlungenMapping);

            CSVModelMapping euSteuersatzAnzahlungenMapping = new CSVModelMapping("EU-Steuersatz (Anzahlungen)", "");
            euSteuersatzAnzahlungenMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(euSteuersatzAnzahlungenMapping, CSVFormatVersionNumber.v5_10, 100, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(euSteuersatzAnzahlungenMapping, CSVFormatVersionNumber.v7_00, 100, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(euSteuersatzAnzahlungenMapping);

            CSVModelMapping erloeskontoAnzahlungenMapping = new CSVModelMapping("Erlöskonto(Anzahlungen)", "");
            erloeskontoAnzahlungenMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(erloeskontoAnzahlungenMapping, CSVFormatVersionNumber.v5_10, 101, DatevCSVFieldType.Number);
            AddFieldVersionInfo(erloeskontoAnzahlungenMapping, CSVFormatVersionNumber.v7_00, 101, DatevCSVFieldType.Number);

            CSVModelMappings.Add(erloeskontoAnzahlungenMapping);

            CSVModelMapping herkunftKzMapping = new CSVModelMapping("Herkunft-Kz", "");
            herkunftKzMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(herkunftKzMapping, CSVFormatVersionNumber.v5_10, 102);
            AddFieldVersionInfo(herkunftKzMapping, CSVFormatVersionNumber.v7_00, 102);

            CSVModelMappings.Add(herkunftKzMapping);

            CSVModelMapping leerfeldMapping = new CSVModelMapping("Leerfeld", "");
            leerfeldMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(leerfeldMapping, CSVFormatVersionNumber.v5_10, 103);
            AddFieldVersionInfo(leerfeldMapping, CSVFormatVersionNumber.v7_00, 103);

            CSVModelMappings.Add(leerfeldMapping);

            // CostDate at 104 and SepaMandateReference at 105 are fed from the record. The columns
            // from 106 to 113 are not.
            CSVModelMapping kostDatumMapping = new CSVModelMapping("KOST-Datum", "CostDate");

            AddFieldVersionInfo(kostDatumMapping, CSVFormatVersionNumber.v5_10, 104, DatevCSVFieldType.Date);
            AddFieldVersionInfo(kostDatumMapping, CSVFormatVersionNumber.v7_00, 104, DatevCSVFieldType.Date);

            CSVModelMappings.Add(kostDatumMapping);

            CSVModelMapping sepaMandateReferenceMapping = new CSVModelMapping("Mandatsreferenz", "SepaMandateReference");

            AddFieldVersionInfo(sepaMandateReferenceMapping, CSVFormatVersionNumber.v5_10, 105);
            AddFieldVersionInfo(sepaMandateReferenceMapping, CSVFormatVersionNumber.v7_00, 105);

            CSVModelMappings.Add(sepaMandateReferenceMapping);

            CSVModelMapping skontosperreMapping = new CSVModelMapping("Skontosperre", "");
            skontosperreMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(skontosperreMapping, CSVFormatVersionNumber.v5_10, 106, DatevCSVFieldType.Number);
            AddFieldVersionInfo(skontosperreMapping, CSVFormatVersionNumber.v7_00, 106, DatevCSVFieldType.Number);

            CSVModelMappings.Add(skontosperreMapping);

            CSVModelMapping gesellschaftsNameMapping = new CSVModelMapping("Gesellschaftername", "");
            gesellschaftsNameMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(gesellschaftsNameMapping, CSVFormatVersionNumber.v5_10, 107);
            AddFieldVersionInfo(gesellschaftsNameMapping, CSVFormatVersionNumber.v7_00, 107);

            CSVModelMappings.Add(gesellschaftsNameMapping);

            CSVModelMapping beteiligtenNummerMapping = new CSVModelMapping("Beteiligtennummer", "");
            beteiligtenNummerMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(beteiligtenNummerMapping, CSVFormatVersionNumber.v5_10, 108, DatevCSVFieldType.Number);
            AddFieldVersionInfo(beteiligtenNummerMapping, CSVFormatVersionNumber.v7_00, 108, DatevCSVFieldType.Number);

            CSVModelMappings.Add(beteiligtenNummerMapping);

            CSVModelMapping identifikationsNummerMapping = new CSVModelMapping("Identifikationsnummer", "");
            identifikationsNummerMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(identifikationsNummerMapping, CSVFormatVersionNumber.v5_10, 109);
            AddFieldVersionInfo(identifikationsNummerMapping, CSVFormatVersionNumber.v7_00, 109);

            CSVModelMappings.Add(identifikationsNummerMapping);

            CSVModelMapping zeichnerNummerMapping = new CSVModelMapping("Zeichnernummer", "");
            zeichnerNummerMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(zeichnerNummerMapping, CSVFormatVersionNumber.v5_10, 110);
            AddFieldVersionInfo(zeichnerNummerMapping, CSVFormatVersionNumber.v7_00, 110);

            CSVModelMappings.Add(zeichnerNummerMapping);

            CSVModelMapping postensperreBisMapping = new CSVModelMapping("Postensperre bis", "");
            postensperreBisMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(postensperreBisMapping, CSVFormatVersionNumber.v5_10, 111, DatevCSVFieldType.Date);
            AddFieldVersionInfo(postensperreBisMapping, CSVFormatVersionNumber.v7_00, 111, DatevCSVFieldType.Date);

            CSVModelMappings.Add(postensperreBisMapping);

            CSVModelMapping bezeichnungSoBilMapping = new CSVModelMapping("Bezeichnung SoBil-Sachverhalt", "");
            bezeichnungSoBilMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(bezeichnungSoBilMapping, CSVFormatVersionNumber.v5_10, 112);
            AddFieldVersionInfo(bezeichnungSoBilMapping, CSVFormatVersionNumber.v7_00, 112);

            CSVModelMappings.Add(bezeichnungSoBilMapping);

            CSVModelMapping kennzeichenSoBilMapping = new CSVModelMapping("Kennzeichen SoBil-Buchung", "");
            kennzeichenSoBilMapping.IsNotSupported = true; //<-- not needed for uploading

            AddFieldVersionInfo(kennzeichenSoBilMapping, CSVFormatVersionNumber.v5_10, 113, DatevCSVFieldType.Number);
            AddFieldVersionInfo(kennzeichenSoBilMapping, CSVFormatVersionNumber.v7_00, 113, DatevCSVFieldType.Number);

            CSVModelMappings.Add(kennzeichenSoBilMapping);

            // Committed is registered as a Number in both versions.
            CSVModelMapping committedMapping = new CSVModelMapping("Festschreibung", "Committed");

            AddFieldVersionInfo(committedMapping, CSVFormatVersionNumber.v5_10, 114, DatevCSVFieldType.Number);
            AddFieldVersionInfo(committedMapping, CSVFormatVersionNumber.v7_00, 114, DatevCSVFieldType.Number);

            CSVModelMappings.Add(committedMapping);

            // Delivery date and tax-period date at 115 and 116 are the last columns registered for
            // v5_10.
            CSVModelMapping deliveryDateMapping = new CSVModelMapping("Leistungsdatum", "DeliveryDate");

            AddFieldVersionInfo(deliveryDateMapping, CSVFormatVersionNumber.v5_10, 115, DatevCSVFieldType.Date);
            AddFieldVersionInfo(deliveryDateMapping, CSVFormatVersionNumber.v7_00, 115, DatevCSVFieldType.Date);

            CSVModelMappings.Add(deliveryDateMapping);

            CSVModelMapping taxPeriodDateMapping = new CSVModelMapping("Datum Zuord. Steuerperiode", "TaxPeriodDate");

            AddFieldVersionInfo(taxPeriodDateMapping, CSVFormatVersionNumber.v5_10, 116, DatevCSVFieldType.Date);
            AddFieldVersionInfo(taxPeriodDateMapping, CSVFormatVersionNumber.v7_00, 116, DatevCSVFieldType.Date);

            CSVModelMappings.Add(taxPeriodDateMapping);

            // From here on, columns exist only in v7_00. Due date, general reversal, tax rate and
            // country each get a single v7_00 call, so v5_10 registrations stop at 116.
            CSVModelMapping dueDateMapping = new CSVModelMapping("Fälligkeit", "DueDate");

            AddFieldVersionInfo(dueDateMapping, CSVFormatVersionNumber.v7_00, 117, DatevCSVFieldType.Date);

            CSVModelMappings.Add(dueDateMapping);

            // General reversal at 118 has no type argument.
            CSVModelMapping generalReversalMapping = new CSVModelMapping("Generalumkehr (GU)", "GeneralReversal");

            AddFieldVersionInfo(generalReversalMapping, CSVFormatVersionNumber.v7_00, 118);

            CSVModelMappings.Add(generalReversalMapping);

            // The column name and the model property name differ here (VATRate). Values are
            // formatted with two decimal places.
            CSVModelMapping taxRateMapping = new CSVModelMapping("Steuersatz", "VATRate");

            AddFieldVersionInfo(taxRateMapping, CSVFormatVersionNumber.v7_00, 119, DatevCSVFieldType.Decimal_2DPs);

            CSVModelMappings.Add(taxRateMapping);

            CSVModelMapping countryMapping = new CSVModelMapping("Land", "Country");

            AddFieldVersionInfo(countryMapping, CSVFormatVersionNumber.v7_00, 120);

            CSVModelMappings.Add(countryMapping);
        }

        /// <summary>
        /// Validate is called with true, where the account-caption writer passes false. It runs
        /// before the base WriteFile receives the mappings and records, and the base call's int
        /// result is returned unchanged.
        /// </summary>
        public int WriteFile(string path, string fileName, FileHeader fileHeader, List<AccountingRecord> accountingRecords)
        {
            Validate(fileHeader, true);

            return WriteFile(path, fileName, fileHeader, CSVModelMappings, accountingRecords);
        }

        /// <summary>
        /// Receives the whole record as propertyToHandle rather than a single value. Only the two
        /// info-list property names are handled. Each branch fetches the list by name through
        /// GetPropertyValue and formats one entry through GetAccountingRecordInfo.
        /// </summary>
        private protected override string HandlePropertyByMethod(CSVFieldInfo cSVFieldInfo, object propertyToHandle)
        {
            string preparedPropertyValue = "";

            var isHandled = false;

            // The explicit cast means any object other than an AccountingRecord fails with an
            // InvalidCastException before any column is examined.
            AccountingRecord accountingRecord = (AccountingRecord)propertyToHandle;

            if (cSVFieldInfo.ModelPropertyName == "DocumentInfos")
            {
                // The property value must be a List<AccountingRecordInfo>; the explicit cast
                // throws for any other type.
                List<AccountingRecordInfo> accountingRecordInfos = (List<AccountingRecordInfo>)GetPropertyValue(accountingRecord, cSVFieldInfo.ModelPropertyName);

                preparedPropertyValue = GetAccountingRecordInfo(accountingRecordInfos, cSVFieldInfo);

                isHandled = true;
            }

            // This is a separate if rather than an else-if. Because the two names cannot both
            // match, at most one branch sets the value.
            if (cSVFieldInfo.ModelPropertyName == "AdditionalInfos")
            {
                List<AccountingRecordInfo> accountingRecordInfos = (List<AccountingRecordInfo>)GetPropertyValue(accountingRecord, cSVFieldInfo.ModelPropertyName);

                preparedPropertyValue = GetAccountingRecordInfo(accountingRecordInfos, cSVFieldInfo);

                isHandled = true;
            }

            // Any other property name reaching this method aborts the write with an
            // ApplicationException built from the resource message and the property name.
            if (!isHandled)
            {

                throw new ApplicationException(string.Format(Properties.Resources.errMissingPropertyHandlingMethod, cSVFieldInfo.ModelPropertyName));
            }

            // The empty initial value is never returned on its own, since unhandled names throw
            // before this point.
            return preparedPropertyValue;
        }

        /// <summary>
        /// Maps one block column to one list entry. The number GetEndingNumber extracts from the
        /// column name, counted from 1, selects the entry. Whether the name contains Art or Inhalt
        /// selects Type or Content.
        /// </summary>
        private string GetAccountingRecordInfo(List<AccountingRecordInfo> accountingRecordInfos, CSVFieldInfo cSVFieldInfo)
        {
            string csvValue = "";

            int? fieldNo = GetEndingNumber(cSVFieldInfo.CSVFieldName);

            // Null or a value below 1 cannot address an entry, so both abort with an
            // ApplicationException naming the column.
            if (fieldNo == null || fieldNo <= 0)
            {
                throw new ApplicationException(string.Format(Properties.Resources.errFieldInfoNoCouldNotBeExtracted, cSVFieldInfo.CSVFieldName));
            }

            // Converts to a zero-based index. Number 1 selects accountingRecordInfos[0], and
            // number 8 selects accountingRecordInfos[7].
            int accountingRecordInfoNo = Convert.ToInt32(fieldNo) - 1;

            string foundValue = null;

            // This check is equivalent to index < Count. With 3 entries, numbers 1 to 3 are read
            // and numbers 4 to 8 leave foundValue null, so a record may carry fewer entries than
            // its block has pairs. The list itself must not be null, because Count is read without
            // a check.
            if (accountingRecordInfos.Count - 1 >= accountingRecordInfoNo)
            {
                AccountingRecordInfo accountingRecordInfo = accountingRecordInfos[accountingRecordInfoNo];

                // Contains is case-sensitive. The Inhalt test runs second, so a name containing
                // both words would yield Content. A name containing neither word leaves foundValue
                // null.
                if (cSVFieldInfo.CSVFieldName.Contains("Art"))
                {
                    foundValue = accountingRecordInfo.Type;
                }

                if (cSVFieldInfo.CSVFieldName.Contains("Inhalt"))
                {
                    foundValue = accountingRecordInfo.Content;
                }
            }

            // Found and missing values both go through GetCSVValue as Text; a missing entry passes
            // null. The result is returned as the column's value.
            csvValue = GetCSVValue(foundValue, DatevCSVFieldType.Text);

            return csvValue;
        }
    }
}
