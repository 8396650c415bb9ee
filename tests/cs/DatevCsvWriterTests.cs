using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using Ixnovia.Company.Datev.Rewe.Model.V1;
using Ixnovia.Company.Datev.Rewe.Writer;
using Microsoft.VisualBasic.FileIO;
using Xunit;

namespace EM3.CS.Tests
{
    // The program runs on German systems: the writers format amounts in the current culture.
    public class DatevCsvWriterTests : IDisposable
    {
        private readonly CultureInfo _culture = Thread.CurrentThread.CurrentCulture;
        private readonly string _dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "em3-datev-" + Guid.NewGuid().ToString("N"))).FullName;

        public DatevCsvWriterTests()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = _culture;
            Directory.Delete(_dir, true);
        }

        private static List<string[]> ReadCsv(string file)
        {
            var rows = new List<string[]>();
            using (var parser = new TextFieldParser(file, Encoding.GetEncoding(1252)) { Delimiters = new[] { ";" }, HasFieldsEnclosedInQuotes = true })
            {
                while (!parser.EndOfData)
                {
                    rows.Add(parser.ReadFields());
                }
            }
            return rows;
        }

        // The header as the program's 2018 bookings export sets it.
        private static FileHeader BookingHeader() => new FileHeader
        {
            DateFrom = new DateTime(2026, 3, 1),
            DateTo = new DateTime(2026, 3, 31),
            ClientNumber = 12345,
            CSVFormatVersionNumber = CSVFormatVersionNumber._1_00,
            FormatVersion = 9,
            AdvisorNumber = 1001,
            DataCategoryID = DataCategoryID._21_Buchungsstapel,
            AccountingTransactionType = AccountingTransactionType._1_Entwurf,
            AccountingPurpose = AccountingPurpose._0_Standardauswertung,
            Comitted = 0,
            CurrencyCode = "EUR",
            FiscalYearBegin = new DateTime(2026, 1, 1),
            LedgerAccountsLength = 4,
            Description = "EM3_ER_01032026_31032026"
        };

        [Fact]
        public void BookingBatchIsWrittenWithHeaderAmountsDatesAndInfos()
        {
            var records = new List<AccountingRecord>
            {
                new AccountingRecord { Amount = 1234.56m, DebitCreditIdentifier = "S", CurrencyCode = "EUR", AccountNo = 4930, ContraAccountNo = 70001,
                    AccountingTransactionKey = "9", Date = new DateTime(2026, 3, 5), DocumentField1 = "R-1", Text = "Bürobedarf",
                    DocumentLink = "BEDI \"\"0f3c\"\"", Cost1Field = "100", Committed = 0, DeliveryDate = new DateTime(2026, 3, 4) },
                new AccountingRecord { Amount = 50m, DebitCreditIdentifier = "H", CurrencyCode = "USD", ExchangeRate = 1.085m, BaseAmount = 46.08m,
                    BaseCurrencyCode = "EUR", AccountNo = 3400, ContraAccountNo = 70002, Date = new DateTime(2026, 3, 20), Text = "Gutschrift", Committed = 0 },
                new AccountingRecord { Amount = 0.5m, DebitCreditIdentifier = "S", AccountNo = 4930, ContraAccountNo = 70001, Date = new DateTime(2026, 3, 31), Committed = 0 }
            };
            records[0].AdditionalInfos.Add(new AccountingRecordInfo { Type = "Info - Originalbeleg", Content = "R-1.pdf" });
            records[0].AdditionalInfos.Add(new AccountingRecordInfo { Type = "Ergänzung BU-Text", Content = "Papier" });
            const string name = "EXTF_12345_01032026_31032026_1.csv";

            int written = new AccountingFileWriter().WriteFile(_dir, name, BookingHeader(), records);

            string file = Path.Combine(_dir, name);
            Assert.Equal(3, written);
            Assert.Contains((byte)0xFC, File.ReadAllBytes(file)); // "ü" in Windows-1252
            var rows = ReadCsv(file);
            Assert.Equal(5, rows.Count);
            string[] header = rows[0];
            Assert.Equal(new[] { "EXTF", "700", "21", "Buchungsstapel", "9" }, header.Take(5));
            Assert.Equal(new[] { "1001", "12345", "20260101", "4", "20260301", "20260331", "EM3_ER_01032026_31032026" }, header.Skip(10).Take(7));
            Assert.Equal(new[] { "1", "0", "0", "EUR" }, header.Skip(18).Take(4));
            Assert.Equal(120, rows[1].Length);
            Assert.Equal("Umsatz (ohne Soll/Haben-Kz)", rows[1][0]);
            Assert.Equal("Belegdatum", rows[1][9]);
            Assert.Equal("Zusatzinformation - Art 1", rows[1][47]);
            Assert.Equal("Land", rows[1][119]);
            Assert.All(rows.Skip(2), r => Assert.Equal(120, r.Length));

            string[] debit = rows[2];
            Assert.Equal(new[] { "1234,56", "S", "EUR", "", "", "", "4930", "70001", "9", "0503", "R-1", "", "", "Bürobedarf" }, debit.Take(14));
            Assert.Equal("BEDI \"0f3c\"", debit[19]);
            Assert.Equal("100", debit[36]);
            Assert.Equal(new[] { "Info - Originalbeleg", "R-1.pdf", "Ergänzung BU-Text", "Papier", "" }, debit.Skip(47).Take(5));
            Assert.Equal("04032026", debit[114]);

            string[] credit = rows[3];
            Assert.Equal(new[] { "50,00", "H", "USD", "1,085000", "46,08", "EUR", "3400", "70002" }, credit.Take(8));
            Assert.Equal("2003", credit[9]);
            Assert.Equal("", credit[47]);
            Assert.Equal("0,50", rows[4][0]);
        }

        [Fact]
        public void QuotedBookingTextAndFractionalEuTaxRateAreWrittenWhole()
        {
            var records = new List<AccountingRecord> { new AccountingRecord { Amount = 10m, DebitCreditIdentifier = "S", AccountNo = 4930, ContraAccountNo = 70001,
                Date = new DateTime(2026, 3, 5), Text = "Rechnung \"Mai\"", EuVatId = "FR12345678901", EuTaxRate = 5.5m, Committed = 0 } };

            new AccountingFileWriter().WriteFile(_dir, "EXTF_q.csv", BookingHeader(), records);

            string[] row = ReadCsv(Path.Combine(_dir, "EXTF_q.csv"))[2];
            Assert.Equal(120, row.Length);
            Assert.Equal("Rechnung \"Mai\"", row[13]);
            Assert.Equal("5,50", row[40]); // EU-Steuersatz
        }

        [Fact]
        public void BookingHeaderAndFileNameThatDatevWouldRefuseAreRejected()
        {
            var records = new List<AccountingRecord> { new AccountingRecord { Amount = 1m, DebitCreditIdentifier = "S", AccountNo = 4930, ContraAccountNo = 70001, Date = new DateTime(2026, 3, 5) } };
            var writer = new AccountingFileWriter();

            FileHeader reversed = BookingHeader();
            reversed.DateFrom = new DateTime(2026, 4, 1);
            Assert.Equal("Datum von darf nicht hinter Datum bis liegen.", Assert.Throws<ArgumentException>(() => writer.WriteFile(_dir, "EXTF_a.csv", reversed, records)).Message);
            FileHeader twoYears = BookingHeader();
            twoYears.DateFrom = new DateTime(2025, 12, 1);
            Assert.Equal("Datum von und Datum bis müssen im selben Jahr liegen.", Assert.Throws<ArgumentException>(() => writer.WriteFile(_dir, "EXTF_a.csv", twoYears, records)).Message);
            FileHeader noEnd = BookingHeader();
            noEnd.DateTo = null;
            Assert.Equal("Pflichtfeld Datum bis fehlt.", Assert.Throws<ArgumentException>(() => writer.WriteFile(_dir, "EXTF_a.csv", noEnd, records)).Message);
            FileHeader noAdvisor = BookingHeader();
            noAdvisor.AdvisorNumber = 0;
            Assert.Equal("Pflichtfeld Berater fehlt.", Assert.Throws<ArgumentException>(() => writer.WriteFile(_dir, "EXTF_a.csv", noAdvisor, records)).Message);
            Assert.Contains("EXTF", Assert.Throws<ArgumentException>(() => writer.WriteFile(_dir, "bookings.csv", BookingHeader(), records)).Message);
            Assert.Empty(Directory.GetFiles(_dir));
        }

        [Fact]
        public void CreditorsAreWrittenAsBusinessPartnersFile()
        {
            // Header and creditors as the program's creditor master data export sets them.
            var header = new FileHeader
            {
                ClientNumber = 12345,
                CSVFormatVersionNumber = CSVFormatVersionNumber.V1,
                FormatVersion = 5,
                AdvisorNumber = 1001,
                DataCategoryID = DataCategoryID.creditors,
                AccountingTransactionType = AccountingTransactionType.Documents,
                AccountingPurpose = AccountingPurpose.CreditorMasterData,
                Comitted = 0,
                FiscalYearBegin = new DateTime(2026, 1, 1),
                LedgerAccountsLength = 4
            };
            var creditors = new List<BusinessPartner>
            {
                new BusinessPartner { AccountNo = 70001, NameEnterprise = "Alpha Handel GmbH", Caption = "Alpha Handel Gm", EuCountry = "DE", EuVatId = "123456789",
                    IsVariousAccount = false, DunningProcedure = 0, IsCorrespondenceAddress = 0 },
                new BusinessPartner { AccountNo = 70002, NameEnterprise = "Omega Bau", Caption = "Omega", EuCountry = "", EuVatId = "",
                    IsVariousAccount = false, DunningProcedure = 0, IsCorrespondenceAddress = 0 }
            };
            const string name = "EXTF_Kreditorenstammdaten_12345_20260101_1.csv";

            List<string> files = new BusinessPartnersFileWriter().WriteFile(_dir, name, header, creditors);

            string file = Path.Combine(_dir, name);
            Assert.Equal(new[] { file }, files);
            var rows = ReadCsv(file);
            Assert.Equal(4, rows.Count);
            Assert.Equal(new[] { "EXTF", "700", "16", "Debitoren/Kreditoren", "5" }, rows[0].Take(5));
            Assert.Equal(new[] { "1001", "12345", "20260101", "4" }, rows[0].Skip(10).Take(4));
            Assert.All(rows[0].Skip(14).Take(8), f => Assert.Equal("", f)); // period, type and purpose belong to bookings only
            Assert.Equal(254, rows[1].Length);
            Assert.Equal(new[] { "Konto", "Name(Adressatentyp Unternehmen)" }, rows[1].Take(2));
            Assert.Equal("Bankleitzahl 1", rows[1][40]);
            Assert.Equal("Letzte Frist", rows[1][253]);
            Assert.All(rows.Skip(2), r => Assert.Equal(254, r.Length));
            Assert.Equal(new[] { "70001", "Alpha Handel GmbH" }, rows[2].Take(2));
            Assert.Equal(new[] { "Alpha Handel Gm", "DE", "123456789" }, rows[2].Skip(7).Take(3));
            Assert.Equal("0", rows[2][25]);   // Kennz. Korrespondenzadresse
            Assert.Equal("0", rows[2][104]);  // Diverse-Konto
            Assert.Equal("0", rows[2][120]);  // Mahnung
            Assert.Equal("", rows[2][40]);    // no bank
            Assert.Equal(new[] { "70002", "Omega Bau" }, rows[3].Take(2));
            Assert.Equal("Omega", rows[3][7]);
        }

        [Fact]
        public void PartnerColumnsCarryTheirOwnValues()
        {
            var header = new FileHeader { ClientNumber = 12345, AdvisorNumber = 1001, CSVFormatVersionNumber = CSVFormatVersionNumber.V1, FormatVersion = 5,
                DataCategoryID = DataCategoryID.creditors, FiscalYearBegin = new DateTime(2026, 1, 1), LedgerAccountsLength = 4 };
            var partner = new BusinessPartner { AccountNo = 70001, NameEnterprise = "Alpha", ValidFrom = new DateTime(2026, 1, 1), ValidTo = new DateTime(2026, 12, 31),
                IndividualShippingInformation = "z. Hd. Einkauf", IndividualShippingInformationInvoice = "z. Hd. Buchhaltung", DunningPeriodDays1 = 10, DunningPeriodDays2 = 20 };
            partner.Banks.Add(new Bank { Iban = "DE02120300000000202051", ValidFrom = new DateTime(2026, 1, 1), ValidTo = new DateTime(2026, 6, 30) });

            new BusinessPartnersFileWriter().WriteFile(_dir, "EXTF_p.csv", header, new List<BusinessPartner> { partner });

            var rows = ReadCsv(Path.Combine(_dir, "EXTF_p.csv"));
            string Field(string name) => rows[2][Array.IndexOf(rows[1], name)];
            Assert.Equal("31122026", Field("Adresse Gültig bis"));
            Assert.Equal("30062026", Field("Bankverb. 1 Gültig bis"));
            Assert.Equal("z. Hd. Buchhaltung", Field("Versandzusatz (Rechnungsadresse)"));
            Assert.Equal("10", Field("Mahnfrist 1"));
        }

        [Fact]
        public void AccountDescriptionsFileIsWritten()
        {
            var header = new FileHeader { ClientNumber = 12345, AdvisorNumber = 1001, CSVFormatVersionNumber = CSVFormatVersionNumber.v5_10, FormatVersion = 2,
                DataCategoryID = DataCategoryID.AccountsDescriptions, FiscalYearBegin = new DateTime(2026, 1, 1), LedgerAccountsLength = 4 };
            var accounts = new List<AccountDescription>
            {
                new AccountDescription { AccountNo = 4930, Caption = "Bürobedarf", Language = "de-DE" },
                new AccountDescription { AccountNo = 3400, Caption = "Wareneingang 19 % Vorsteuer", Language = "de-DE" }
            };

            int written = new AccountDescriptionsFileWriter().WriteFile(_dir, "EXTF_Kontenbeschriftungen.csv", header, accounts);

            var rows = ReadCsv(Path.Combine(_dir, "EXTF_Kontenbeschriftungen.csv"));
            Assert.Equal(2, written);
            Assert.Equal(new[] { "EXTF", "510", "20", "Kontenbeschriftungen", "2" }, rows[0].Take(5));
            Assert.Equal(new[] { "Konto", "Kontenbeschriftung", "Sprach-ID" }, rows[1]);
            Assert.Equal(new[] { "4930", "Bürobedarf", "de-DE" }, rows[2]);
            Assert.Equal(new[] { "3400", "Wareneingang 19 % Vorsteuer", "de-DE" }, rows[3]);
        }
    }
}
