/*
 * Defines the column layout of a business-partner CSV export and supplies values for the columns
 * that need custom handling. InitCSVModelMappings fills the inherited CSVModelMappings list with
 * one entry per column. Each entry pairs a header with a BusinessPartner property, plus a position
 * and field type for format versions v5_10 and v7_00; columns 244 to 254 are registered for v7_00
 * only. Repeated groups (ten bank blocks, dunning texts, individual fields, SEPA mandate
 * references) come from two loop helpers and are flagged MustBeSupportedByMethod.
 * HandlePropertyByMethod dispatches those columns by model property name and sends bank columns to
 * GetBankDetailCSVValue. WriteFile validates the header, passes mappings and partners to the
 * inherited generic writer, and returns the target path.
 */
using Ixnovia.Company.Datev.Rewe.Model.V1;
using System;
using System.Collections.Generic;

namespace Ixnovia.Company.Datev.Rewe.Writer
{
    /// <summary>
    /// Writes an CSV-File with datev general ledger header and debitors/kreditor csv-header with specific data
    /// </summary>
    public class BusinessPartnersFileWriter : FileWriterAbstract
    {
        /// <summary>
        /// ctor
        /// </summary>
        public BusinessPartnersFileWriter()
            : base()
        {

        }


        /// <summary>
        /// Initializes the CSV-Mapping
        /// </summary>
        protected override void InitCSVModelMappings()
        {
            //Add Field Definations
            CSVModelMapping csvModelMapping1 = new CSVModelMapping("Konto", "AccountNo");
            // Column 1 carries AccountNo typed Number for both versions; columns that pass no
            // type, such as 2 to 25, rely on whatever default AddFieldVersionInfo supplies for
            // that parameter.
            AddFieldVersionInfo(csvModelMapping1, CSVFormatVersionNumber.v5_10, 1, DatevCSVFieldType.Number);
            // Each column is registered once per format version with the same position in both; a
            // column that later gets only a v7_00 entry, as from 244 on, has no v5_10 definition
            // at all.
            AddFieldVersionInfo(csvModelMapping1, CSVFormatVersionNumber.v7_00, 1, DatevCSVFieldType.Number);
            // Columns are appended in ascending position order throughout this method and each
            // position is used once, so list order matches header order; a new column has to keep
            // both properties.
            CSVModelMappings.Add(csvModelMapping1);

            // Columns 2, 4 and 6 are separate name columns that each read their own property;
            // column 5 belongs with 4, and the addressee type itself is held apart in column 7.
            CSVModelMapping csvModelMapping2 = new CSVModelMapping("Name(Adressatentyp Unternehmen)", "NameEnterprise");
            AddFieldVersionInfo(csvModelMapping2, CSVFormatVersionNumber.v5_10, 2);
            AddFieldVersionInfo(csvModelMapping2, CSVFormatVersionNumber.v7_00, 2);
            CSVModelMappings.Add(csvModelMapping2);

            CSVModelMapping csvModelMapping3 = new CSVModelMapping("Unternehmensgegenstand", "EnterprisePurpose");
            AddFieldVersionInfo(csvModelMapping3, CSVFormatVersionNumber.v5_10, 3);
            AddFieldVersionInfo(csvModelMapping3, CSVFormatVersionNumber.v7_00, 3);
            CSVModelMappings.Add(csvModelMapping3);

            CSVModelMapping csvModelMapping4 = new CSVModelMapping("Name(Adressatentyp natürl. Person)", "NameLivingPerson");
            AddFieldVersionInfo(csvModelMapping4, CSVFormatVersionNumber.v5_10, 4);
            AddFieldVersionInfo(csvModelMapping4, CSVFormatVersionNumber.v7_00, 4);
            CSVModelMappings.Add(csvModelMapping4);

            CSVModelMapping csvModelMapping5 = new CSVModelMapping("Vorname (Adressatentyp natürliche Person)", "SurNameLivingPerson");
            AddFieldVersionInfo(csvModelMapping5, CSVFormatVersionNumber.v5_10, 5);
            AddFieldVersionInfo(csvModelMapping5, CSVFormatVersionNumber.v7_00, 5);
            CSVModelMappings.Add(csvModelMapping5);

            CSVModelMapping csvModelMapping6 = new CSVModelMapping("Name(Adressatentyp keine Angabe)", "NameNotSpecified");
            AddFieldVersionInfo(csvModelMapping6, CSVFormatVersionNumber.v5_10, 6);
            AddFieldVersionInfo(csvModelMapping6, CSVFormatVersionNumber.v7_00, 6);
            CSVModelMappings.Add(csvModelMapping6);

            // AddressItemType passes no field type, so its formatting depends on the
            // AddFieldVersionInfo default, whereas the flag in column 26 is explicitly Number.
            CSVModelMapping csvModelMapping7 = new CSVModelMapping("Adressatentyp", "AddressItemType");
            AddFieldVersionInfo(csvModelMapping7, CSVFormatVersionNumber.v5_10, 7);
            AddFieldVersionInfo(csvModelMapping7, CSVFormatVersionNumber.v7_00, 7);
            CSVModelMappings.Add(csvModelMapping7);

            CSVModelMapping csvModelMapping8 = new CSVModelMapping("Kurzbezeichnung", "Caption");
            AddFieldVersionInfo(csvModelMapping8, CSVFormatVersionNumber.v5_10, 8);
            AddFieldVersionInfo(csvModelMapping8, CSVFormatVersionNumber.v7_00, 8);
            CSVModelMappings.Add(csvModelMapping8);

            // Columns 9 and 10 are read independently from EuCountry and EuVatId; nothing here
            // ties one value to the other.
            CSVModelMapping csvModelMapping9 = new CSVModelMapping("EU-Mitgliedsstaat", "EuCountry");
            AddFieldVersionInfo(csvModelMapping9, CSVFormatVersionNumber.v5_10, 9);
            AddFieldVersionInfo(csvModelMapping9, CSVFormatVersionNumber.v7_00, 9);
            CSVModelMappings.Add(csvModelMapping9);

            CSVModelMapping csvModelMapping10 = new CSVModelMapping("EU-USt-IdNr.", "EuVatId");
            AddFieldVersionInfo(csvModelMapping10, CSVFormatVersionNumber.v5_10, 10);
            AddFieldVersionInfo(csvModelMapping10, CSVFormatVersionNumber.v7_00, 10);
            CSVModelMappings.Add(csvModelMapping10);

            // Columns 11 to 14 are plain text parts of the addressee title; the differing title at
            // 23 and its invoice counterpart at 152 are separate properties again.
            CSVModelMapping csvModelMapping11 = new CSVModelMapping("Anrede", "CorrespondenceTitle");
            AddFieldVersionInfo(csvModelMapping11, CSVFormatVersionNumber.v5_10, 11);
            AddFieldVersionInfo(csvModelMapping11, CSVFormatVersionNumber.v7_00, 11);
            CSVModelMappings.Add(csvModelMapping11);

            CSVModelMapping csvModelMapping12 = new CSVModelMapping("Titel/Akad. Grad", "Degree");
            AddFieldVersionInfo(csvModelMapping12, CSVFormatVersionNumber.v5_10, 12);
            AddFieldVersionInfo(csvModelMapping12, CSVFormatVersionNumber.v7_00, 12);
            CSVModelMappings.Add(csvModelMapping12);

            CSVModelMapping csvModelMapping13 = new CSVModelMapping("Adelstitel", "TitleOfNobility");
            AddFieldVersionInfo(csvModelMapping13, CSVFormatVersionNumber.v5_10, 13);
            AddFieldVersionInfo(csvModelMapping13, CSVFormatVersionNumber.v7_00, 13);
            CSVModelMappings.Add(csvModelMapping13);

            CSVModelMapping csvModelMapping14 = new CSVModelMapping("Namesvorsatz", "NamePrefix");
            AddFieldVersionInfo(csvModelMapping14, CSVFormatVersionNumber.v5_10, 14);
            AddFieldVersionInfo(csvModelMapping14, CSVFormatVersionNumber.v7_00, 14);
            CSVModelMappings.Add(csvModelMapping14);

            // Columns 15 to 28 hold address fields whose headers reappear with a
            // "(Rechnungsadresse)" suffix at 152 to 164, though not in the same order, as the
            // invoice block places its differing title first.
            CSVModelMapping csvModelMapping15 = new CSVModelMapping("Adressart", "AddressType");
            AddFieldVersionInfo(csvModelMapping15, CSVFormatVersionNumber.v5_10, 15);
            AddFieldVersionInfo(csvModelMapping15, CSVFormatVersionNumber.v7_00, 15);
            CSVModelMappings.Add(csvModelMapping15);

            CSVModelMapping csvModelMapping16 = new CSVModelMapping("Straße", "Street");
            AddFieldVersionInfo(csvModelMapping16, CSVFormatVersionNumber.v5_10, 16);
            AddFieldVersionInfo(csvModelMapping16, CSVFormatVersionNumber.v7_00, 16);
            CSVModelMappings.Add(csvModelMapping16);

            CSVModelMapping csvModelMapping17 = new CSVModelMapping("Postfach", "PostOfficeBox");
            AddFieldVersionInfo(csvModelMapping17, CSVFormatVersionNumber.v5_10, 17);
            AddFieldVersionInfo(csvModelMapping17, CSVFormatVersionNumber.v7_00, 17);
            CSVModelMappings.Add(csvModelMapping17);

            CSVModelMapping csvModelMapping18 = new CSVModelMapping("Postleitzahl", "PostalCode");
            AddFieldVersionInfo(csvModelMapping18, CSVFormatVersionNumber.v5_10, 18);
            AddFieldVersionInfo(csvModelMapping18, CSVFormatVersionNumber.v7_00, 18);
            CSVModelMappings.Add(csvModelMapping18);

            CSVModelMapping csvModelMapping19 = new CSVModelMapping("Ort", "City");
            AddFieldVersionInfo(csvModelMapping19, CSVFormatVersionNumber.v5_10, 19);
            AddFieldVersionInfo(csvModelMapping19, CSVFormatVersionNumber.v7_00, 19);
            CSVModelMappings.Add(csvModelMapping19);

            // CountryCode passes no type; its invoice copy at 158 and the Länderkennzeichen column
            // of every bank block also take the default.
            CSVModelMapping csvModelMapping20 = new CSVModelMapping("Land", "CountryCode");
            AddFieldVersionInfo(csvModelMapping20, CSVFormatVersionNumber.v5_10, 20);
            AddFieldVersionInfo(csvModelMapping20, CSVFormatVersionNumber.v7_00, 20);
            CSVModelMappings.Add(csvModelMapping20);

            CSVModelMapping csvModelMapping21 = new CSVModelMapping("Versandzusatz", "IndividualShippingInformation");
            AddFieldVersionInfo(csvModelMapping21, CSVFormatVersionNumber.v5_10, 21);
            AddFieldVersionInfo(csvModelMapping21, CSVFormatVersionNumber.v7_00, 21);
            CSVModelMappings.Add(csvModelMapping21);

            CSVModelMapping csvModelMapping22 = new CSVModelMapping("Adresszusatz", "AddressAppendix");
            AddFieldVersionInfo(csvModelMapping22, CSVFormatVersionNumber.v5_10, 22);
            AddFieldVersionInfo(csvModelMapping22, CSVFormatVersionNumber.v7_00, 22);
            CSVModelMappings.Add(csvModelMapping22);

            // The differing title sits at 23 here but opens the invoice block at 152, while Straße
            // moves from 16 to 154; the two blocks therefore cannot be mapped by one fixed offset.
            CSVModelMapping csvModelMapping23 = new CSVModelMapping("Abweichende Anrede", "AdditionalCorrespondenceTitle");
            AddFieldVersionInfo(csvModelMapping23, CSVFormatVersionNumber.v5_10, 23);
            AddFieldVersionInfo(csvModelMapping23, CSVFormatVersionNumber.v7_00, 23);
            CSVModelMappings.Add(csvModelMapping23);

            // The two delivery text columns 24 and 25 are numbered in their headers but are
            // ordinary fixed columns, not produced by AddFieldSequence, and each reads its own
            // property.
            CSVModelMapping csvModelMapping24 = new CSVModelMapping("Abw. Zustellbezeichnung 1", "AdditionalDeliveryText1");
            AddFieldVersionInfo(csvModelMapping24, CSVFormatVersionNumber.v5_10, 24);
            AddFieldVersionInfo(csvModelMapping24, CSVFormatVersionNumber.v7_00, 24);
            CSVModelMappings.Add(csvModelMapping24);

            CSVModelMapping csvModelMapping25 = new CSVModelMapping("Abw. Zustellbezeichnung 2", "AdditionalDeliveryText2");
            AddFieldVersionInfo(csvModelMapping25, CSVFormatVersionNumber.v5_10, 25);
            AddFieldVersionInfo(csvModelMapping25, CSVFormatVersionNumber.v7_00, 25);
            CSVModelMappings.Add(csvModelMapping25);

            // The flag in column 26 is typed Number, not Boolean; Boolean is used only for columns
            // 105 and 221 in this table.
            CSVModelMapping csvModelMapping26 = new CSVModelMapping("Kennz. Korrespondenzadresse", "IsCorrespondenceAddress");
            AddFieldVersionInfo(csvModelMapping26, CSVFormatVersionNumber.v5_10, 26, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping26, CSVFormatVersionNumber.v7_00, 26, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping26);

            // These validity dates use DatevCSVFieldType.Date, as do 163, 164, 233, 235 and the
            // two validity columns in every bank block.
            CSVModelMapping csvModelMapping27 = new CSVModelMapping("Adresse Gültig von", "ValidFrom");
            AddFieldVersionInfo(csvModelMapping27, CSVFormatVersionNumber.v5_10, 27, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping27, CSVFormatVersionNumber.v7_00, 27, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping27);

            CSVModelMapping csvModelMapping28 = new CSVModelMapping("Adresse Gültig bis", "ValidTo");
            AddFieldVersionInfo(csvModelMapping28, CSVFormatVersionNumber.v5_10, 28, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping28, CSVFormatVersionNumber.v7_00, 28, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping28);

            // Columns 29 to 40 alternate a contact value with its remark column, six pairs in
            // total, none with an explicit type.
            CSVModelMapping csvModelMapping29 = new CSVModelMapping("Telefon", "TelephoneNumber");
            AddFieldVersionInfo(csvModelMapping29, CSVFormatVersionNumber.v5_10, 29);
            AddFieldVersionInfo(csvModelMapping29, CSVFormatVersionNumber.v7_00, 29);
            CSVModelMappings.Add(csvModelMapping29);

            CSVModelMapping csvModelMapping30 = new CSVModelMapping("Bemerkung (Telefon)", "TelephoneNumberRemarks");
            AddFieldVersionInfo(csvModelMapping30, CSVFormatVersionNumber.v5_10, 30);
            AddFieldVersionInfo(csvModelMapping30, CSVFormatVersionNumber.v7_00, 30);
            CSVModelMappings.Add(csvModelMapping30);

            CSVModelMapping csvModelMapping31 = new CSVModelMapping("Telefon Geschäftsleitung", "TelephoneNumberManagement");
            AddFieldVersionInfo(csvModelMapping31, CSVFormatVersionNumber.v5_10, 31);
            AddFieldVersionInfo(csvModelMapping31, CSVFormatVersionNumber.v7_00, 31);
            CSVModelMappings.Add(csvModelMapping31);

            CSVModelMapping csvModelMapping32 = new CSVModelMapping("Bemerkung (Telefon GL)", "TelephoneNumberManagementRemarks");
            AddFieldVersionInfo(csvModelMapping32, CSVFormatVersionNumber.v5_10, 32);
            AddFieldVersionInfo(csvModelMapping32, CSVFormatVersionNumber.v7_00, 32);
            CSVModelMappings.Add(csvModelMapping32);

            CSVModelMapping csvModelMapping33 = new CSVModelMapping("E-Mail", "EMailAddress");
            AddFieldVersionInfo(csvModelMapping33, CSVFormatVersionNumber.v5_10, 33);
            AddFieldVersionInfo(csvModelMapping33, CSVFormatVersionNumber.v7_00, 33);
            CSVModelMappings.Add(csvModelMapping33);

            CSVModelMapping csvModelMapping34 = new CSVModelMapping("Bemerkung (E-Mail)", "EMailAddressRemarks");
            AddFieldVersionInfo(csvModelMapping34, CSVFormatVersionNumber.v5_10, 34);
            AddFieldVersionInfo(csvModelMapping34, CSVFormatVersionNumber.v7_00, 34);
            CSVModelMappings.Add(csvModelMapping34);

            CSVModelMapping csvModelMapping35 = new CSVModelMapping("Internet", "WebSite");
            AddFieldVersionInfo(csvModelMapping35, CSVFormatVersionNumber.v5_10, 35);
            AddFieldVersionInfo(csvModelMapping35, CSVFormatVersionNumber.v7_00, 35);
            CSVModelMappings.Add(csvModelMapping35);

            CSVModelMapping csvModelMapping36 = new CSVModelMapping("Bemerkung (Internet)", "WebSiteRemarks");
            AddFieldVersionInfo(csvModelMapping36, CSVFormatVersionNumber.v5_10, 36);
            AddFieldVersionInfo(csvModelMapping36, CSVFormatVersionNumber.v7_00, 36);
            CSVModelMappings.Add(csvModelMapping36);

            CSVModelMapping csvModelMapping37 = new CSVModelMapping("Fax", "TelefaxNumber");
            AddFieldVersionInfo(csvModelMapping37, CSVFormatVersionNumber.v5_10, 37);
            AddFieldVersionInfo(csvModelMapping37, CSVFormatVersionNumber.v7_00, 37);
            CSVModelMappings.Add(csvModelMapping37);

            CSVModelMapping csvModelMapping38 = new CSVModelMapping("Bemerkung (Fax)", "TelefaxNumberRemarks");
            AddFieldVersionInfo(csvModelMapping38, CSVFormatVersionNumber.v5_10, 38);
            AddFieldVersionInfo(csvModelMapping38, CSVFormatVersionNumber.v7_00, 38);
            CSVModelMappings.Add(csvModelMapping38);

            CSVModelMapping csvModelMapping39 = new CSVModelMapping("Sonstige", "OtherCommunicationNumber");
            AddFieldVersionInfo(csvModelMapping39, CSVFormatVersionNumber.v5_10, 39);
            AddFieldVersionInfo(csvModelMapping39, CSVFormatVersionNumber.v7_00, 39);
            CSVModelMappings.Add(csvModelMapping39);

            // Column 40 is the last fixed column before the generated bank blocks, so
            // AddBanksMappings has to start at 41 to keep positions contiguous.
            CSVModelMapping csvModelMapping40 = new CSVModelMapping("Bemerkung (Sonstige)", "OtherCommunicationNumberRemarks");
            AddFieldVersionInfo(csvModelMapping40, CSVFormatVersionNumber.v5_10, 40);
            AddFieldVersionInfo(csvModelMapping40, CSVFormatVersionNumber.v7_00, 40);
            CSVModelMappings.Add(csvModelMapping40);

            // Bank blocks 1 to 5 take eleven columns each: the helper pre-decrements 41 to 40 and
            // increments before every field, so bank 1 fills 41 to 51, bank 5 fills 85 to 95 (41 +
            // 5 × 11 − 1), and column 96 follows directly.
            AddBanksMappings(41, 1, 5);

            // Column 96 has an empty model property name and, like column 254, is flagged
            // IsNotSupported. Its header "Leerfeld" equals the header of the placeholder column
            // inside every bank block, but those placeholders are flagged MustBeSupportedByMethod
            // instead.
            CSVModelMapping csvModelMapping96 = new CSVModelMapping("Leerfeld", "");
            csvModelMapping96.IsNotSupported = true; //Also it is stated as supported (not empty), there will be only empty values, because this CSVModelMapping will not be supported
            AddFieldVersionInfo(csvModelMapping96, CSVFormatVersionNumber.v5_10, 96);
            AddFieldVersionInfo(csvModelMapping96, CSVFormatVersionNumber.v7_00, 96);
            CSVModelMappings.Add(csvModelMapping96);

            // Columns 97 to 100 and 102 to 104 pass no type, while LanguageID at 101 between them
            // is Number.
            CSVModelMapping csvModelMapping97 = new CSVModelMapping("Briefanrede", "Salutation");
            AddFieldVersionInfo(csvModelMapping97, CSVFormatVersionNumber.v5_10, 97);
            AddFieldVersionInfo(csvModelMapping97, CSVFormatVersionNumber.v7_00, 97);
            CSVModelMappings.Add(csvModelMapping97);

            CSVModelMapping csvModelMapping98 = new CSVModelMapping("Grußformel", "ComplimentaryClose");
            AddFieldVersionInfo(csvModelMapping98, CSVFormatVersionNumber.v5_10, 98);
            AddFieldVersionInfo(csvModelMapping98, CSVFormatVersionNumber.v7_00, 98);
            CSVModelMappings.Add(csvModelMapping98);

            CSVModelMapping csvModelMapping99 = new CSVModelMapping("Kundennummer", "CustomerNumber");
            AddFieldVersionInfo(csvModelMapping99, CSVFormatVersionNumber.v5_10, 99);
            AddFieldVersionInfo(csvModelMapping99, CSVFormatVersionNumber.v7_00, 99);
            CSVModelMappings.Add(csvModelMapping99);

            CSVModelMapping csvModelMapping100 = new CSVModelMapping("SteuerNummer", "TaxNumber");
            AddFieldVersionInfo(csvModelMapping100, CSVFormatVersionNumber.v5_10, 100);
            AddFieldVersionInfo(csvModelMapping100, CSVFormatVersionNumber.v7_00, 100);
            CSVModelMappings.Add(csvModelMapping100);

            CSVModelMapping csvModelMapping101 = new CSVModelMapping("Sprache", "LanguageID");
            AddFieldVersionInfo(csvModelMapping101, CSVFormatVersionNumber.v5_10, 101, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping101, CSVFormatVersionNumber.v7_00, 101, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping101);

            CSVModelMapping csvModelMapping102 = new CSVModelMapping("Ansprechpartner", "ContactPerson");
            AddFieldVersionInfo(csvModelMapping102, CSVFormatVersionNumber.v5_10, 102);
            AddFieldVersionInfo(csvModelMapping102, CSVFormatVersionNumber.v7_00, 102);
            CSVModelMappings.Add(csvModelMapping102);

            CSVModelMapping csvModelMapping103 = new CSVModelMapping("Stellvertreter", "Deputy");
            AddFieldVersionInfo(csvModelMapping103, CSVFormatVersionNumber.v5_10, 103);
            AddFieldVersionInfo(csvModelMapping103, CSVFormatVersionNumber.v7_00, 103);
            CSVModelMappings.Add(csvModelMapping103);

            CSVModelMapping csvModelMapping104 = new CSVModelMapping("Sachbearbeiter", "Clerk");
            AddFieldVersionInfo(csvModelMapping104, CSVFormatVersionNumber.v5_10, 104);
            AddFieldVersionInfo(csvModelMapping104, CSVFormatVersionNumber.v7_00, 104);
            CSVModelMappings.Add(csvModelMapping104);

            // Column 105 is one of only two Boolean columns; how a value is rendered is left to
            // the formatting for DatevCSVFieldType.Boolean.
            CSVModelMapping csvModelMapping105 = new CSVModelMapping("Diverse-Konto", "IsVariousAccount");
            AddFieldVersionInfo(csvModelMapping105, CSVFormatVersionNumber.v5_10, 105, DatevCSVFieldType.Boolean);
            AddFieldVersionInfo(csvModelMapping105, CSVFormatVersionNumber.v7_00, 105, DatevCSVFieldType.Boolean);
            CSVModelMappings.Add(csvModelMapping105);

            CSVModelMapping csvModelMapping106 = new CSVModelMapping("Ausgabeziel", "OutputDestination");
            AddFieldVersionInfo(csvModelMapping106, CSVFormatVersionNumber.v5_10, 106, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping106, CSVFormatVersionNumber.v7_00, 106, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping106);

            CSVModelMapping csvModelMapping107 = new CSVModelMapping("Währungssteuerung", "CurrencyManagement");
            AddFieldVersionInfo(csvModelMapping107, CSVFormatVersionNumber.v5_10, 107);
            AddFieldVersionInfo(csvModelMapping107, CSVFormatVersionNumber.v7_00, 107);
            CSVModelMappings.Add(csvModelMapping107);

            // Up to 120, the day counts (110, 112, 114, 116, 117, 119) and columns 108 and 109 are
            // Number, while the percentage columns 111, 113, 115, 118 and 120 are Decimal_2DPs.
            CSVModelMapping csvModelMapping108 = new CSVModelMapping("Kreditlimit (Debitor)", "CreditLimit");
            AddFieldVersionInfo(csvModelMapping108, CSVFormatVersionNumber.v5_10, 108, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping108, CSVFormatVersionNumber.v7_00, 108, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping108);

            CSVModelMapping csvModelMapping109 = new CSVModelMapping("Zahlungsbedingung", "TermOfPaymentId");
            AddFieldVersionInfo(csvModelMapping109, CSVFormatVersionNumber.v5_10, 109, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping109, CSVFormatVersionNumber.v7_00, 109, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping109);

            CSVModelMapping csvModelMapping110 = new CSVModelMapping("Fälligkeit in Tagen (Debitor)", "DueDays");
            AddFieldVersionInfo(csvModelMapping110, CSVFormatVersionNumber.v5_10, 110, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping110, CSVFormatVersionNumber.v7_00, 110, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping110);

            CSVModelMapping csvModelMapping111 = new CSVModelMapping("Skonto in Prozent (Debitor)", "CashDiscountRate");
            AddFieldVersionInfo(csvModelMapping111, CSVFormatVersionNumber.v5_10, 111, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping111, CSVFormatVersionNumber.v7_00, 111, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping111);

            // Creditor terms run from 112 to 120 as day/rate pairs, except that the third term at
            // 116 has a day column only, so the fourth pair starts at 117 instead of 118.
            CSVModelMapping csvModelMapping112 = new CSVModelMapping("Kreditoren-Ziel 1 Tg.", "CreditorDueDays1");
            AddFieldVersionInfo(csvModelMapping112, CSVFormatVersionNumber.v5_10, 112, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping112, CSVFormatVersionNumber.v7_00, 112, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping112);

            CSVModelMapping csvModelMapping113 = new CSVModelMapping("Kreditoren-Skonto 1 %", "CreditorCashDiscountRate1");
            AddFieldVersionInfo(csvModelMapping113, CSVFormatVersionNumber.v5_10, 113, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping113, CSVFormatVersionNumber.v7_00, 113, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping113);

            CSVModelMapping csvModelMapping114 = new CSVModelMapping("Kreditoren-Ziel 2 Tg.", "CreditorDueDays2");
            AddFieldVersionInfo(csvModelMapping114, CSVFormatVersionNumber.v5_10, 114, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping114, CSVFormatVersionNumber.v7_00, 114, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping114);

            CSVModelMapping csvModelMapping115 = new CSVModelMapping("Kreditoren-Skonto 2 %", "CreditorCashDiscountRate2");
            AddFieldVersionInfo(csvModelMapping115, CSVFormatVersionNumber.v5_10, 115, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping115, CSVFormatVersionNumber.v7_00, 115, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping115);

            CSVModelMapping csvModelMapping116 = new CSVModelMapping("Kreditoren-Ziel 3 Brutto Tg.)", "CreditorGrossDays3");
            AddFieldVersionInfo(csvModelMapping116, CSVFormatVersionNumber.v5_10, 116, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping116, CSVFormatVersionNumber.v7_00, 116, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping116);

            CSVModelMapping csvModelMapping117 = new CSVModelMapping("Kreditoren-Ziel 4 Tg.", "CreditorDueDays4");
            AddFieldVersionInfo(csvModelMapping117, CSVFormatVersionNumber.v5_10, 117, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping117, CSVFormatVersionNumber.v7_00, 117, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping117);

            CSVModelMapping csvModelMapping118 = new CSVModelMapping("Kreditoren-Skonto 4 %", "CreditorCashDiscountRate4");
            AddFieldVersionInfo(csvModelMapping118, CSVFormatVersionNumber.v5_10, 118, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping118, CSVFormatVersionNumber.v7_00, 118, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping118);

            CSVModelMapping csvModelMapping119 = new CSVModelMapping("Kreditoren-Ziel 5 Tg.", "CreditorDueDays5");
            AddFieldVersionInfo(csvModelMapping119, CSVFormatVersionNumber.v5_10, 119, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping119, CSVFormatVersionNumber.v7_00, 119, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping119);

            CSVModelMapping csvModelMapping120 = new CSVModelMapping("Kreditoren-Skonto 5", "CreditorCashDiscountRate5");
            AddFieldVersionInfo(csvModelMapping120, CSVFormatVersionNumber.v5_10, 120, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping120, CSVFormatVersionNumber.v7_00, 120, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping120);

            CSVModelMapping csvModelMapping121 = new CSVModelMapping("Mahnung", "DunningProcedure");
            AddFieldVersionInfo(csvModelMapping121, CSVFormatVersionNumber.v5_10, 121, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping121, CSVFormatVersionNumber.v7_00, 121, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping121);

            // AccountStatement at 122 and AccountStatementText at 126 are both Number and are
            // separated by the three generated Mahntext columns.
            CSVModelMapping csvModelMapping122 = new CSVModelMapping("Kontoauszug", "AccountStatement");
            AddFieldVersionInfo(csvModelMapping122, CSVFormatVersionNumber.v5_10, 122, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping122, CSVFormatVersionNumber.v7_00, 122, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping122);

            // AddFieldSequence creates headers "Mahntext1" to "Mahntext3" at positions 123 to 125,
            // all reading DunningTexts; the prefix has no trailing space, so the counter is
            // appended directly.
            AddFieldSequence("Mahntext", 123, 3, DatevCSVFieldType.Number, "DunningTexts");//perform Mapping by method

            // Column 126 resumes the fixed layout right after the generated columns; changing the
            // sequence start or count above would collide with this position.
            CSVModelMapping csvModelMapping126 = new CSVModelMapping("Kontoauszugstext", "AccountStatementText");
            AddFieldVersionInfo(csvModelMapping126, CSVFormatVersionNumber.v5_10, 126, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping126, CSVFormatVersionNumber.v7_00, 126, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping126);

            // Columns 127 and 128 are Decimal_2DPs, as are the interest rates 130 to 132;
            // InterestCalculationMode at 129 between them passes no type.
            CSVModelMapping csvModelMapping127 = new CSVModelMapping("Mahnlimit Betrag", "DunningLimitAmount");
            AddFieldVersionInfo(csvModelMapping127, CSVFormatVersionNumber.v5_10, 127, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping127, CSVFormatVersionNumber.v7_00, 127, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping127);

            CSVModelMapping csvModelMapping128 = new CSVModelMapping("Mahnlimit %", "DunningLimitPercent");
            AddFieldVersionInfo(csvModelMapping128, CSVFormatVersionNumber.v5_10, 128, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping128, CSVFormatVersionNumber.v7_00, 128, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping128);

            CSVModelMapping csvModelMapping129 = new CSVModelMapping("Zinsberechnung", "InterestCalculationMode");
            AddFieldVersionInfo(csvModelMapping129, CSVFormatVersionNumber.v5_10, 129);
            AddFieldVersionInfo(csvModelMapping129, CSVFormatVersionNumber.v7_00, 129);
            CSVModelMappings.Add(csvModelMapping129);

            CSVModelMapping csvModelMapping130 = new CSVModelMapping("Mahnzinssatz 1", "DunningInterestRate1");
            AddFieldVersionInfo(csvModelMapping130, CSVFormatVersionNumber.v5_10, 130, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping130, CSVFormatVersionNumber.v7_00, 130, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping130);

            CSVModelMapping csvModelMapping131 = new CSVModelMapping("Mahnzinssatz 2", "DunningInterestRate2");
            AddFieldVersionInfo(csvModelMapping131, CSVFormatVersionNumber.v5_10, 131, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping131, CSVFormatVersionNumber.v7_00, 131, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping131);

            CSVModelMapping csvModelMapping132 = new CSVModelMapping("Mahnzinssatz 3", "DunningInterestRate3");
            AddFieldVersionInfo(csvModelMapping132, CSVFormatVersionNumber.v5_10, 132, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping132, CSVFormatVersionNumber.v7_00, 132, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping132);

            // Columns 133, 134 and 136 pass no type, while ClientBankPosition at 135 is Number.
            CSVModelMapping csvModelMapping133 = new CSVModelMapping("Lastschrift", "DirectDebit");
            AddFieldVersionInfo(csvModelMapping133, CSVFormatVersionNumber.v5_10, 133);
            AddFieldVersionInfo(csvModelMapping133, CSVFormatVersionNumber.v7_00, 133);
            CSVModelMappings.Add(csvModelMapping133);

            CSVModelMapping csvModelMapping134 = new CSVModelMapping("Verfahren", "DirectDebitProcedure");
            AddFieldVersionInfo(csvModelMapping134, CSVFormatVersionNumber.v5_10, 134);
            AddFieldVersionInfo(csvModelMapping134, CSVFormatVersionNumber.v7_00, 134);
            CSVModelMappings.Add(csvModelMapping134);

            CSVModelMapping csvModelMapping135 = new CSVModelMapping("Mandantenbank", "ClientBankPosition");
            AddFieldVersionInfo(csvModelMapping135, CSVFormatVersionNumber.v5_10, 135, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping135, CSVFormatVersionNumber.v7_00, 135, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping135);

            CSVModelMapping csvModelMapping136 = new CSVModelMapping("Zahlungsträger", "PaymentMedium");
            AddFieldVersionInfo(csvModelMapping136, CSVFormatVersionNumber.v5_10, 136);
            AddFieldVersionInfo(csvModelMapping136, CSVFormatVersionNumber.v7_00, 136);
            CSVModelMappings.Add(csvModelMapping136);

            // Creates "Indiv. Feld1" to "Indiv. Feld15" at positions 137 to 151, all Text and all
            // reading IndividualFields; column 152 below follows directly after the fifteenth.
            AddFieldSequence("Indiv. Feld", 137, 15, DatevCSVFieldType.Text, "IndividualFields"); //perform Mapping by method

            // Columns 152 to 164 form the invoice-address block, placed between the generated
            // individual fields and the second run of bank blocks at 165.
            CSVModelMapping csvModelMapping152 = new CSVModelMapping("Abweichende Anrede (Rechnungsadresse)", "AdditionalCorrespondenceTitleInvoice");
            AddFieldVersionInfo(csvModelMapping152, CSVFormatVersionNumber.v5_10, 152);
            AddFieldVersionInfo(csvModelMapping152, CSVFormatVersionNumber.v7_00, 152);
            CSVModelMappings.Add(csvModelMapping152);

            CSVModelMapping csvModelMapping153 = new CSVModelMapping("Adressart (Rechnungsadresse)", "AdditionalInvoiceAddressItemType");
            AddFieldVersionInfo(csvModelMapping153, CSVFormatVersionNumber.v5_10, 153);
            AddFieldVersionInfo(csvModelMapping153, CSVFormatVersionNumber.v7_00, 153);
            CSVModelMappings.Add(csvModelMapping153);

            // Columns 154 to 160 mirror 16 to 22 in the same order at an offset of 138, e.g.
            // Straße 16 → 154 and Adresszusatz 22 → 160; Adressart 15 → 153 keeps that offset too.
            CSVModelMapping csvModelMapping154 = new CSVModelMapping("Straße (Rechnungsadrese)", "StreetInvoiceAdress");
            AddFieldVersionInfo(csvModelMapping154, CSVFormatVersionNumber.v5_10, 154);
            AddFieldVersionInfo(csvModelMapping154, CSVFormatVersionNumber.v7_00, 154);
            CSVModelMappings.Add(csvModelMapping154);

            CSVModelMapping csvModelMapping155 = new CSVModelMapping("Postfach (Rechnungsadresse)", "PostOfficeBoxInvoice");
            AddFieldVersionInfo(csvModelMapping155, CSVFormatVersionNumber.v5_10, 155);
            AddFieldVersionInfo(csvModelMapping155, CSVFormatVersionNumber.v7_00, 155);
            CSVModelMappings.Add(csvModelMapping155);

            CSVModelMapping csvModelMapping156 = new CSVModelMapping("Postleitzahl (Rechnungsadresse)", "PostalCodeInvoice");
            AddFieldVersionInfo(csvModelMapping156, CSVFormatVersionNumber.v5_10, 156);
            AddFieldVersionInfo(csvModelMapping156, CSVFormatVersionNumber.v7_00, 156);
            CSVModelMappings.Add(csvModelMapping156);

            CSVModelMapping csvModelMapping157 = new CSVModelMapping("Ort (Rechnungsadresse)", "CityInvoice");
            AddFieldVersionInfo(csvModelMapping157, CSVFormatVersionNumber.v5_10, 157);
            AddFieldVersionInfo(csvModelMapping157, CSVFormatVersionNumber.v7_00, 157);
            CSVModelMappings.Add(csvModelMapping157);

            CSVModelMapping csvModelMapping158 = new CSVModelMapping("Land (Rechnungsadresse)", "CountryCodeInvoice");
            AddFieldVersionInfo(csvModelMapping158, CSVFormatVersionNumber.v5_10, 158);
            AddFieldVersionInfo(csvModelMapping158, CSVFormatVersionNumber.v7_00, 158);
            CSVModelMappings.Add(csvModelMapping158);

            CSVModelMapping csvModelMapping159 = new CSVModelMapping("Versandzusatz (Rechnungsadresse)", "IndividualShippingInformationInvoice");
            AddFieldVersionInfo(csvModelMapping159, CSVFormatVersionNumber.v5_10, 159);
            AddFieldVersionInfo(csvModelMapping159, CSVFormatVersionNumber.v7_00, 159);
            CSVModelMappings.Add(csvModelMapping159);

            CSVModelMapping csvModelMapping160 = new CSVModelMapping("Adresszusatz (Rechnungsadresse)", "AddressAppendixInvoice");
            AddFieldVersionInfo(csvModelMapping160, CSVFormatVersionNumber.v5_10, 160);
            AddFieldVersionInfo(csvModelMapping160, CSVFormatVersionNumber.v7_00, 160);
            CSVModelMappings.Add(csvModelMapping160);

            CSVModelMapping csvModelMapping161 = new CSVModelMapping("Abw. Zustellbezeichnung 1 (Rechnungsadresse)", "AdditionalDeliveryTextInvoice1");
            AddFieldVersionInfo(csvModelMapping161, CSVFormatVersionNumber.v5_10, 161);
            AddFieldVersionInfo(csvModelMapping161, CSVFormatVersionNumber.v7_00, 161);
            CSVModelMappings.Add(csvModelMapping161);

            CSVModelMapping csvModelMapping162 = new CSVModelMapping("Abw. Zustellbezeichnung 2 (Rechnungsadresse)", "AdditionalDeliveryTextInvoice2");
            AddFieldVersionInfo(csvModelMapping162, CSVFormatVersionNumber.v5_10, 162);
            AddFieldVersionInfo(csvModelMapping162, CSVFormatVersionNumber.v7_00, 162);
            CSVModelMappings.Add(csvModelMapping162);

            // The validity dates at 163 and 164 correspond to 27 and 28 at offset 136, and the
            // delivery texts at 161 and 162 correspond to 24 and 25 at offset 137: the title moved
            // to the front, and column 26 has no invoice counterpart.
            CSVModelMapping csvModelMapping163 = new CSVModelMapping("Adresse Gültig von (Rechnungsadresse)", "ValidFromInvoice");
            AddFieldVersionInfo(csvModelMapping163, CSVFormatVersionNumber.v5_10, 163, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping163, CSVFormatVersionNumber.v7_00, 163, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping163);

            CSVModelMapping csvModelMapping164 = new CSVModelMapping("Adresse Gültig bis (Rechnungsadresse)", "ValidToInvoice");
            AddFieldVersionInfo(csvModelMapping164, CSVFormatVersionNumber.v5_10, 164, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping164, CSVFormatVersionNumber.v7_00, 164, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping164);

            //add Banks
            AddBanksMappings(165, 6, 10);

            // The second AddBanksMappings call covers banks 6 to 10 at 165 to 219 (165 + 5 × 11 −
            // 1), so ForeignSystemNumber lands directly after them at 220.
            CSVModelMapping csvModelMapping220 = new CSVModelMapping("Nummer Fremdsystem", "ForeignSystemNumber");
            AddFieldVersionInfo(csvModelMapping220, CSVFormatVersionNumber.v5_10, 220);
            AddFieldVersionInfo(csvModelMapping220, CSVFormatVersionNumber.v7_00, 220);
            CSVModelMappings.Add(csvModelMapping220);

            // Column 221 is the second of the two Boolean columns.
            CSVModelMapping csvModelMapping221 = new CSVModelMapping("Insolvent", "IsInsolvent");
            AddFieldVersionInfo(csvModelMapping221, CSVFormatVersionNumber.v5_10, 221, DatevCSVFieldType.Boolean);
            AddFieldVersionInfo(csvModelMapping221, CSVFormatVersionNumber.v7_00, 221, DatevCSVFieldType.Boolean);
            CSVModelMappings.Add(csvModelMapping221);

            // Creates "SEPA - Mandatsreferenz1" to "SEPA - Mandatsreferenz10" at 222 to 231, typed
            // Text and read from SepaMandateReferences.
            AddFieldSequence("SEPA - Mandatsreferenz", 222, 10, DatevCSVFieldType.Text, "SepaMandateReferences"); //perform Mapping by method

            // Column 232 directly follows the ten generated SEPA columns and is typed Number.
            CSVModelMapping csvModelMapping232 = new CSVModelMapping("Verknüpftes OPOS-Konto", "CorrespondingCreditorAccount");
            AddFieldVersionInfo(csvModelMapping232, CSVFormatVersionNumber.v5_10, 232, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping232, CSVFormatVersionNumber.v7_00, 232, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping232);

            CSVModelMapping csvModelMapping233 = new CSVModelMapping("Mahnsperre bis", "DunningBlock");
            AddFieldVersionInfo(csvModelMapping233, CSVFormatVersionNumber.v5_10, 233, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping233, CSVFormatVersionNumber.v7_00, 233, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping233);

            CSVModelMapping csvModelMapping234 = new CSVModelMapping("Lastschriftensperre bis", "DirectDebitBlock");
            AddFieldVersionInfo(csvModelMapping234, CSVFormatVersionNumber.v5_10, 234, DatevCSVFieldType.BookingDate);
            AddFieldVersionInfo(csvModelMapping234, CSVFormatVersionNumber.v7_00, 234, DatevCSVFieldType.BookingDate);
            CSVModelMappings.Add(csvModelMapping234);

            CSVModelMapping csvModelMapping235 = new CSVModelMapping("Zahlungssperre bis", "TempPaymentBlock");
            AddFieldVersionInfo(csvModelMapping235, CSVFormatVersionNumber.v5_10, 235, DatevCSVFieldType.Date);
            AddFieldVersionInfo(csvModelMapping235, CSVFormatVersionNumber.v7_00, 235, DatevCSVFieldType.Date);
            CSVModelMappings.Add(csvModelMapping235);

            // The fee section has two groups of the same shape: a Number mode column (236, 240)
            // followed by three Decimal_2DPs amounts (237 to 239, 241 to 243).
            CSVModelMapping csvModelMapping236 = new CSVModelMapping("Gebührenberechnung", "DunningFeesCalculationMode");
            AddFieldVersionInfo(csvModelMapping236, CSVFormatVersionNumber.v5_10, 236, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping236, CSVFormatVersionNumber.v7_00, 236, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping236);

            CSVModelMapping csvModelMapping237 = new CSVModelMapping("Mahngebühr 1", "DunningFee1");
            AddFieldVersionInfo(csvModelMapping237, CSVFormatVersionNumber.v5_10, 237, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping237, CSVFormatVersionNumber.v7_00, 237, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping237);

            CSVModelMapping csvModelMapping238 = new CSVModelMapping("Mahngebühr 2", "DunningFee2");
            AddFieldVersionInfo(csvModelMapping238, CSVFormatVersionNumber.v5_10, 238, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping238, CSVFormatVersionNumber.v7_00, 238, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping238);

            CSVModelMapping csvModelMapping239 = new CSVModelMapping("Mahngebühr 3", "DunningFee3");
            AddFieldVersionInfo(csvModelMapping239, CSVFormatVersionNumber.v5_10, 239, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping239, CSVFormatVersionNumber.v7_00, 239, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping239);

            CSVModelMapping csvModelMapping240 = new CSVModelMapping("Pauschalberechnung", "FlatFeeCalculationMode");
            AddFieldVersionInfo(csvModelMapping240, CSVFormatVersionNumber.v5_10, 240, DatevCSVFieldType.Number);
            AddFieldVersionInfo(csvModelMapping240, CSVFormatVersionNumber.v7_00, 240, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping240);

            CSVModelMapping csvModelMapping241 = new CSVModelMapping("Verzugspauschale 1", "DelayFlatFee1");
            AddFieldVersionInfo(csvModelMapping241, CSVFormatVersionNumber.v5_10, 241, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping241, CSVFormatVersionNumber.v7_00, 241, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping241);

            CSVModelMapping csvModelMapping242 = new CSVModelMapping("Verzugspauschale 2", "DelayFlatFee2");
            AddFieldVersionInfo(csvModelMapping242, CSVFormatVersionNumber.v5_10, 242, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping242, CSVFormatVersionNumber.v7_00, 242, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping242);

            CSVModelMapping csvModelMapping243 = new CSVModelMapping("Verzugspauschale 3", "DelayFlatFee3");
            AddFieldVersionInfo(csvModelMapping243, CSVFormatVersionNumber.v5_10, 243, DatevCSVFieldType.Decimal_2DPs);
            AddFieldVersionInfo(csvModelMapping243, CSVFormatVersionNumber.v7_00, 243, DatevCSVFieldType.Decimal_2DPs);
            CSVModelMappings.Add(csvModelMapping243);

            // From here on columns get only a v7_00 entry, so the highest v5_10 position is 243
            // and a v5_10 export has no definition for 244 to 254.
            CSVModelMapping csvModelMapping244 = new CSVModelMapping("Alternativer Suchname", "AlternateSearchName");
            AddFieldVersionInfo(csvModelMapping244, CSVFormatVersionNumber.v7_00, 244);
            CSVModelMappings.Add(csvModelMapping244);

            // Status and the change flags at 246 and 248 are Number; the individual address texts
            // at 247 and 249 and the mode at 250 pass no type.
            CSVModelMapping csvModelMapping245 = new CSVModelMapping("Status", "Status");
            AddFieldVersionInfo(csvModelMapping245, CSVFormatVersionNumber.v7_00, 245, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping245);

            // Columns 246 to 249 alternate a Number change flag with a text column, first for the
            // correspondence address and then for the invoice address.
            CSVModelMapping csvModelMapping246 = new CSVModelMapping("Anschrift manuell geändert (Korrespondenzadresse)", "CorrespondenceAddressChangedManual");
            AddFieldVersionInfo(csvModelMapping246, CSVFormatVersionNumber.v7_00, 246, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping246);

            CSVModelMapping csvModelMapping247 = new CSVModelMapping("Anschrift indviduell (Korrespondenzadresse)", "IndividualCorrespondenceAddress");
            AddFieldVersionInfo(csvModelMapping247, CSVFormatVersionNumber.v7_00, 247);
            CSVModelMappings.Add(csvModelMapping247);

            CSVModelMapping csvModelMapping248 = new CSVModelMapping("Anschrift manuell geändert (Rechnungsadresse)", "InvoiceAddressChangedManual");
            AddFieldVersionInfo(csvModelMapping248, CSVFormatVersionNumber.v7_00, 248, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping248);

            CSVModelMapping csvModelMapping249 = new CSVModelMapping("Anschrift indviduell (Rechnungsadresse)", "IndividualInvoiceAddress");
            AddFieldVersionInfo(csvModelMapping249, CSVFormatVersionNumber.v7_00, 249);
            CSVModelMappings.Add(csvModelMapping249);

            CSVModelMapping csvModelMapping250 = new CSVModelMapping("Fristberechnung bei Debitor", "DebtorPeriodCalculationMode");
            AddFieldVersionInfo(csvModelMapping250, CSVFormatVersionNumber.v7_00, 250);
            CSVModelMappings.Add(csvModelMapping250);

            // The three dunning periods 251 to 253 are Number columns, numbered in their headers
            // but defined one by one rather than through AddFieldSequence.
            CSVModelMapping csvModelMapping251 = new CSVModelMapping("Mahnfrist 1", "DunningPeriodDays1");
            AddFieldVersionInfo(csvModelMapping251, CSVFormatVersionNumber.v7_00, 251, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping251);

            CSVModelMapping csvModelMapping252 = new CSVModelMapping("Mahnfrist 2", "DunningPeriodDays2");
            AddFieldVersionInfo(csvModelMapping252, CSVFormatVersionNumber.v7_00, 252, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping252);

            CSVModelMapping csvModelMapping253 = new CSVModelMapping("Mahnfrist 3", "DunningPeriodDays3");
            AddFieldVersionInfo(csvModelMapping253, CSVFormatVersionNumber.v7_00, 253, DatevCSVFieldType.Number);
            CSVModelMappings.Add(csvModelMapping253);

            // Column 254 is the last position and is defined only for v7_00; like column 96, it
            // has an empty model property name.
            CSVModelMapping csvModelMapping254 = new CSVModelMapping("Letzte Frist", "");
            csvModelMapping254.IsNotSupported = true; //no model value, the column is written empty
            AddFieldVersionInfo(csvModelMapping254, CSVFormatVersionNumber.v7_00, 254, DatevCSVFieldType.Number);
            // After this, every position from 1 to 254 is registered exactly once for v7_00, and
            // every position from 1 to 243 for v5_10.
            CSVModelMappings.Add(csvModelMapping254);

        }

        /// <summary>
        /// Same FieldTypes and same Model, continuous Fields
        /// </summary>
        /// <param name="fieldPrefix"></param>
        /// <param name="startHeaderPosition"></param>
        /// <param name="count"></param>
        /// <param name="datevCSVFieldType"></param>
        /// <param name="modelPropertyName"></param>
        private void AddFieldSequence(string fieldPrefix, int startHeaderPosition, int count, DatevCSVFieldType datevCSVFieldType, string modelPropertyName)
        {
            // Pre-decrementing lets the loop increment before each use, so the first column lands
            // exactly on the requested start: for start 123 and count 3 the positions are 123, 124
            // and 125.
            startHeaderPosition--;
            // The counter runs from 1 to count inclusive and becomes the header suffix; a count of
            // 0 or less adds no columns.
            for (int i = 1; i <= count; i++)
            {
                startHeaderPosition++;

                // The header is prefix plus counter with no separator, e.g. "Mahntext" + 2 gives
                // "Mahntext2"; every column in one sequence shares the same model property name
                // and differs only by header and position.
                CSVModelMapping csvModelMapping = new CSVModelMapping(fieldPrefix + i, modelPropertyName);
                csvModelMapping.MustBeSupportedByMethod = true; //perform Mapping by method
                // Both versions get the same position and the caller's field type, so every
                // sequence appears in v5_10 and v7_00 alike.
                AddFieldVersionInfo(csvModelMapping, CSVFormatVersionNumber.v5_10, startHeaderPosition, datevCSVFieldType);
                AddFieldVersionInfo(csvModelMapping, CSVFormatVersionNumber.v7_00, startHeaderPosition, datevCSVFieldType);
                CSVModelMappings.Add(csvModelMapping);
            }
        }

        /// <summary>
        /// Same FieldTypes Same Model, continuous Fields - is complicated
        /// </summary>
        /// <param name="startHeaderPosition"></param>
        /// <param name="numberOfBankFrom"></param>
        /// <param name="numberOfBankTo"></param>
        private void AddBanksMappings(int startHeaderPosition, int numberOfBankFrom, int numberOfBankTo)
        {
            // This uses the same pre-decrement pattern as AddFieldSequence. Each of the eleven
            // fields per bank increments first, so bank numberOfBankFrom starts exactly at
            // startHeaderPosition and each bank advances the position by eleven.
            startHeaderPosition--;
            // Bank numbers are inclusive and become header suffixes; for 6 to 10 the loop writes
            // banks 6 to 10, which GetBankDetailCSVValue turns into list indexes 5 to 9. Entries
            // past the tenth in a partner's list therefore never get a column.
            for (int i = numberOfBankFrom; i <= numberOfBankTo; i++)
            {
                startHeaderPosition++;
                // The header is "Bankleitzahl " plus the bank number, e.g. "Bankleitzahl 7"; the
                // text before the number is what GetBankDetailCSVValue matches with StartsWith to
                // pick BankCode.
                CSVModelMapping csvModelMapping1 = new CSVModelMapping("Bankleitzahl " + i, "Banks");
                csvModelMapping1.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping1, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping1, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping1);

                startHeaderPosition++;
                CSVModelMapping csvModelMapping2 = new CSVModelMapping("Bankbezeichnung " + i, "Banks");
                csvModelMapping2.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping2, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping2, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping2);

                startHeaderPosition++;
                CSVModelMapping csvModelMapping3 = new CSVModelMapping("Bankkonto-Nummer " + i, "Banks");
                csvModelMapping3.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping3, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping3, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping3);

                startHeaderPosition++;
                CSVModelMapping csvModelMapping4 = new CSVModelMapping("Länderkennzeichen " + i, "Banks");
                csvModelMapping4.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping4, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping4, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping4);

                startHeaderPosition++;
                // The "IBAN-Nr. " header is matched in GetBankDetailCSVValue by the shorter prefix
                // "IBAN" and filled from Iban.
                CSVModelMapping csvModelMapping5 = new CSVModelMapping("IBAN-Nr. " + i, "Banks");
                csvModelMapping5.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping5, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping5, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping5);

                startHeaderPosition++;
                // This placeholder header has no bank number appended, unlike the other ten fields
                // of the block, so GetBankDetailCSVValue recognises it by exact name before trying
                // to extract a number.
                CSVModelMapping csvModelMapping6 = new CSVModelMapping("Leerfeld", "Banks"); //special missval
                csvModelMapping6.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping6, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping6, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping6);

                startHeaderPosition++;
                // Matched in GetBankDetailCSVValue by the prefix "SWIFT" and filled from Bic.
                CSVModelMapping csvModelMapping7 = new CSVModelMapping("SWIFT-Code " + i, "Banks");
                csvModelMapping7.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping7, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping7, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping7);

                startHeaderPosition++;
                CSVModelMapping csvModelMapping8 = new CSVModelMapping("Abw. Kontoinhaber " + i, "Banks");
                csvModelMapping8.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping8, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping8, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping8);

                startHeaderPosition++;
                // Matched by the full prefix "Kennz. Hauptbankverb." and filled from
                // SignMaingBankingConnection.
                CSVModelMapping csvModelMapping9 = new CSVModelMapping("Kennz. Hauptbankverb. " + i, "Banks");
                csvModelMapping9.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping9, CSVFormatVersionNumber.v5_10, startHeaderPosition);
                AddFieldVersionInfo(csvModelMapping9, CSVFormatVersionNumber.v7_00, startHeaderPosition);
                CSVModelMappings.Add(csvModelMapping9);

                startHeaderPosition++;
                // The bank number sits in the middle of this header, e.g. "Bankverb. 3 Gültig
                // von", so GetBankDetailCSVValue detects the field with Contains rather than
                // StartsWith.
                CSVModelMapping csvModelMapping10 = new CSVModelMapping("Bankverb. " + i + " Gültig von", "Banks");
                csvModelMapping10.MustBeSupportedByMethod = true; //perform Mapping by method
                // Only the two validity columns of a bank block carry an explicit type, Date; the
                // other nine columns use the default.
                AddFieldVersionInfo(csvModelMapping10, CSVFormatVersionNumber.v5_10, startHeaderPosition, DatevCSVFieldType.Date);
                AddFieldVersionInfo(csvModelMapping10, CSVFormatVersionNumber.v7_00, startHeaderPosition, DatevCSVFieldType.Date);
                CSVModelMappings.Add(csvModelMapping10);

                startHeaderPosition++;
                CSVModelMapping csvModelMapping11 = new CSVModelMapping("Bankverb. " + i + " Gültig bis", "Banks");
                csvModelMapping11.MustBeSupportedByMethod = true; //perform Mapping by method
                AddFieldVersionInfo(csvModelMapping11, CSVFormatVersionNumber.v5_10, startHeaderPosition, DatevCSVFieldType.Date);
                AddFieldVersionInfo(csvModelMapping11, CSVFormatVersionNumber.v7_00, startHeaderPosition, DatevCSVFieldType.Date);
                CSVModelMappings.Add(csvModelMapping11);
            }
        }

        /// <summary>
        /// Writes the BusinessPartners into the given file and returns the written lines count
        /// </summary>
        /// <remarks>If the file already exists, rows are added after the last existing row</remarks>
        /// <param name="path">Directory-path the file will be located in</param>
        /// <param name="fileName">Filename of the file that will be generated</param>
        /// <param name="fileHeader">Required Header for DATEV-Imports</param>
        /// <param name="businessPartners">List of BusinessPartners that will be added</param>
        /// <returns>The written file (the caller expects the list of written files)</returns>
        /// <exception cref="System.ApplicationException">Different Errors</exception>
        public List<string> WriteFile(string path, string fileName, FileHeader fileHeader, List<Ixnovia.Company.Datev.Rewe.Model.V1.BusinessPartner> businessPartners)
        {
            // Header validation runs first, before the base writer is reached; the second argument
            // is passed as false for this entity.
            Validate(fileHeader, false); //Validate Input-Parameters
            // The column set handed to the base writer is this instance's CSVModelMappings, so the
            // output layout is exactly the table built in InitCSVModelMappings.
            WriteFile<Ixnovia.Company.Datev.Rewe.Model.V1.BusinessPartner>(path, fileName, fileHeader, CSVModelMappings, businessPartners);
            // Always returns a one-element list regardless of how many partners were written; with
            // path "out" and fileName "p.csv", Path.Combine yields "out" plus the platform
            // separator plus "p.csv".
            return new List<string> { System.IO.Path.Combine(path, fileName) };
        }


        /// <summary>
        /// Handling of properties by methods (has to be implemented for each entitiy)
        /// Must be protected and overriden for inheritage from this class
        /// </summary>
        /// <param name="cSVFieldInfo"></param>
        /// <param name="propertyToHandle"></param>
        /// <returns></returns>
        /// <exception cref="System.ApplicationException">Ohne MethodHanlding</exception>
        private protected override string HandlePropertyByMethod(CSVFieldInfo cSVFieldInfo, object propertyToHandle)
        {
            // csvValue starts empty and keeps that value unless one of the four name checks below
            // assigns it.
            string csvValue = "";
            bool foundHanlingMethod = true;

            // The object passed in is cast to BusinessPartner, so it is the whole row entity
            // rather than a single property value; any other type throws InvalidCastException.
            BusinessPartner businessPartner = (BusinessPartner)propertyToHandle;

            // The four names checked here are exactly the model property names given to
            // AddFieldSequence and AddBanksMappings, so renaming one side requires renaming the
            // other; each column has one name, so at most one branch assigns csvValue.
            if (cSVFieldInfo.ModelPropertyName == "DunningTexts")
            {
                // DunningTexts is read as Int32 items, matching the Number type of the Mahntext
                // columns, whereas SepaMandateReferences and IndividualFields are string lists
                // behind Text columns.
                csvValue = GetListItemCSVValue<Int32>(businessPartner.DunningTexts, cSVFieldInfo);
                foundHanlingMethod = true;
            }
            if (cSVFieldInfo.ModelPropertyName == "SepaMandateReferences")
            {
                csvValue = GetListItemCSVValue<string>(businessPartner.SepaMandateReferences, cSVFieldInfo);
                foundHanlingMethod = true;
            }
            if (cSVFieldInfo.ModelPropertyName == "IndividualFields")
            {
                csvValue = GetListItemCSVValue<string>(businessPartner.IndividualFields, cSVFieldInfo);
                foundHanlingMethod = true;
            }
            if (cSVFieldInfo.ModelPropertyName == "Banks")
            {
                // All 110 bank columns (ten banks × eleven fields) share the property name Banks,
                // so the column header, not the property, decides which bank and which field is
                // written.
                csvValue = GetBankDetailCSVValue(businessPartner.Banks, cSVFieldInfo);
                foundHanlingMethod = true;
            }

            if (foundHanlingMethod == false)
            {
                throw new ApplicationException(String.Format(Ixnovia.Company.Datev.Rewe.Writer.Properties.Resources.errMissingPropertyHandlingMethod, cSVFieldInfo.ModelPropertyName));
            }
            return csvValue;
        }


        /// <summary>
        /// Get corresponding CSV value
        /// </summary>
        /// <param name="banks"></param>
        /// <param name="cSVFieldInfo"></param>
        /// <returns></returns>
        /// <exception cref="System.ApplicationException">Nicht zugewiesen Datan oder ausserhalb des erlaubten Wertebereichs</exception>
        private string GetBankDetailCSVValue(List<Ixnovia.Company.Datev.Rewe.Model.V1.Bank> banks, CSVFieldInfo cSVFieldInfo)
        {
            string csvValue = "";
            //String has to be cased, decimal... etc...
            if (cSVFieldInfo.CSVFieldName == "Leerfeld") //special case Leerfeld
            {
                // The placeholder column has no bank number, so it is handled before number
                // extraction; GetCSVValue receives null with the column's field type, giving the
                // same output as a bank that is absent.
                csvValue = GetCSVValue(null, cSVFieldInfo.CSVFieldType);
            }
            else
            {
                // GetEndingNumber extracts the bank number from the header text; for "Bankleitzahl
                // 3" a result of 3 refers to the third entry in banks.
                int? endingNumber = GetEndingNumber(cSVFieldInfo.CSVFieldName);
                // A missing or non-positive number stops the export with an ApplicationException
                // instead of indexing banks at −1 or lower.
                if (endingNumber == null || endingNumber <= 0)
                {
                    throw new ApplicationException(String.Format(Ixnovia.Company.Datev.Rewe.Writer.Properties.Resources.errFieldInfoNoCouldNotBeExtracted, cSVFieldInfo.CSVFieldName));
                }
                // Bank numbers are 1-based in headers and 0-based in the list: bank 3 gives
                // position 2.
                int position = Convert.ToInt32(endingNumber) - 1;
                // Missing banks still get a column. With two banks, position 2 fails 1 >= 2 and
                // the value falls to the null branch; an empty list gives Count − 1 = −1, so every
                // bank column is written empty. banks must not be null here because Count is read.
                if ((banks.Count - 1) >= position)
                {
                    Model.V1.Bank bank = banks[position];
                    // objectTable stays null if no header check below matches, which also yields
                    // the empty-value output.
                    object objectTable = null;
                    // The checks are independent ifs on distinct header prefixes, so at most one
                    // assigns objectTable for any header built by AddBanksMappings.
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Bankleitzahl"))
                    {
                        objectTable = bank.BankCode;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Bankbezeichnung"))
                    {
                        objectTable = bank.BankName;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Bankkonto-Nummer"))
                    {
                        objectTable = bank.BankAccountNumber;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Länderkennzeichen"))
                    {
                        objectTable = bank.CountryCode;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("IBAN"))
                    {
                        objectTable = bank.Iban;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("SWIFT"))
                    {
                        objectTable = bank.Bic;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Abw. Kontoinhaber"))
                    {
                        objectTable = bank.DifferingAccountHolder;
                    }
                    if (cSVFieldInfo.CSVFieldName.StartsWith("Kennz. Hauptbankverb."))
                    {
                        objectTable = bank.SignMaingBankingConnection;
                    }
                    // Contains is used because these headers begin with "Bankverb." and a number;
                    // "Gültig von" and "Gültig bis" differ in the last word, so each header hits
                    // exactly one of the two checks.
                    if (cSVFieldInfo.CSVFieldName.Contains("Gültig von"))
                    {
                        objectTable = bank.ValidFrom;
                    }
                    if (cSVFieldInfo.CSVFieldName.Contains("Gültig bis"))
                    {
                        objectTable = bank.ValidTo;
                    }
                    // The raw bank property, boxed as object, is formatted by GetCSVValue
                    // according to the column type: Date for the two validity columns and the
                    // default for the rest.
                    csvValue = GetCSVValue(objectTable, cSVFieldInfo.CSVFieldType);
                }
                else
                {
                    //there has to be something because the field MustBe... otherwise an exception will be thrown - maybe there is a setting that a fixed amount of columns is needed e.g. by Switzerlanf
                    csvValue = GetCSVValue(null, cSVFieldInfo.CSVFieldType);
                }
            }
            // Every path that reaches this return has assigned csvValue through GetCSVValue; the
            // only other exit is the exception for an unreadable bank number.
            return csvValue;
        }


    }
}
