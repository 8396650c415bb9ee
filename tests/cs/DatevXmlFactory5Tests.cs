using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0;
using Xunit;

namespace EM3.CS.Tests
{
    /// <summary>
    /// The DATEV XML document package 5.0 (006) as the program's DatevDocumentPackage5Writer fills it: supplier
    /// invoices of type Incoming, voucher types BUCHUNGSVORLAGE (invoice) and GUTSCHRIFT (credit note).
    /// </summary>
    public class DatevXmlFactory5Tests
    {
        static readonly XNamespace DocNs = "http://xml.datev.de/bedi/tps/document/v05.0";
        static readonly XNamespace InvNs = "http://xml.datev.de/bedi/tps/invoice/v050";
        static readonly XNamespace LedgerNs = "http://xml.datev.de/bedi/tps/ledger/v050";
        static readonly XName XsiType = XNamespace.Get("http://www.w3.org/2001/XMLSchema-instance") + "type";

        static FactoryInvoice NewInvoice(string no, FactoryInvoice.HeaderInfo.InvoiceType type, decimal itemGross, decimal totalGross, string voucher)
        {
            var header = new FactoryInvoice.HeaderInfo(no, new DateTime(2026, 6, 1), type, new DateTime(2026, 5, 31));
            var taxLine = new FactoryInvoice.TaxLine(19m) { GrossAmount = totalGross };
            var footer = new FactoryInvoice.FooterInfo(new List<FactoryInvoice.TotalAmount> { new FactoryInvoice.TotalAmount(new List<FactoryInvoice.TaxLine> { taxLine }, totalGross, "EUR") });
            var supplier = new FactoryInvoice.SupplierParty("Lieferant GmbH", "10115", "Berlin") { AccountNo = 70001, VatID = "DE123456789" };
            var item = new FactoryInvoice.InvoiceItem("Ware", 1m, new List<FactoryInvoice.PriceLineAmount> { new FactoryInvoice.PriceLineAmount(19m) { GrossAmount = itemGross } });
            item.AccountingInfos = new List<FactoryInvoice.AccountingInfo> { new FactoryInvoice.AccountingInfo("Wareneingang") { Account = 3400, BUCode = 9 } };
            var invoice = new FactoryInvoice(FactoryInvoice.InvoiceType.Incoming, header, footer, new FactoryInvoice.InvoiceParty("Filiale 1", "20095", "Hamburg"),
                                             supplier, new List<FactoryInvoice.InvoiceItem> { item }, false);
            invoice.Files = new List<FactoryFile> { new FactoryFile(voucher) };
            return invoice;
        }

        static FactoryDocument NewDocument() => new FactoryDocument(new FactoryDocument.GeneratingInfo("020150", "26.6.1"), 1234, 56);

        /// <summary>Runs a test in its own folders (vouchers, work, target) under the German culture the program
        /// expects.</summary>
        static void InPackageFolders(Action<string, string, string> test)
        {
            string root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "em3-datev5-" + Guid.NewGuid().ToString("N"))).FullName;
            var culture = Thread.CurrentThread.CurrentCulture;
            try
            {
                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
                test(Directory.CreateDirectory(Path.Combine(root, "belege")).FullName,
                     Directory.CreateDirectory(Path.Combine(root, "Arbeitsverzeichnis")).FullName,
                     Directory.CreateDirectory(Path.Combine(root, "Zielverzeichnis")).FullName);
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
                Directory.Delete(root, true);
            }
        }

        [Fact]
        public void PackageHoldsInvoiceCreditNoteVouchersAndTheDocumentNamingThem()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                string r1 = Path.Combine(vouchers, "R1001.pdf"); File.WriteAllText(r1, "%PDF invoice");
                string g7 = Path.Combine(vouchers, "GS7.pdf"); File.WriteAllText(g7, "%PDF credit note");
                var invoices = new List<FactoryInvoice>
                {
                    NewInvoice("R1001", FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, 119m, 119m, r1),
                    NewInvoice("GS7", FactoryInvoice.HeaderInfo.InvoiceType.GUTSCHRIFT, -59.5m, -59.5m, g7),
                };

                var result = new DatevXMLFactory(NewDocument(), invoices, work, target, "Paket5.zip").CreateDatevDocumentPackage();

                Assert.Equal(2, result.XMLInvoices);
                Assert.Equal(59.5m, result.InvoiceBookingSetSumAmount);
                using (var zip = ZipFile.OpenRead(Path.Combine(target, "Paket5.zip")))
                {
                    Assert.Equal(new[] { "GS7.pdf", "R1001.pdf", "Rechnung_0.xml", "Rechnung_1.xml", "document.xml" },
                                 zip.Entries.Select(e => e.FullName).OrderBy(n => n, StringComparer.Ordinal).ToArray());
                    Func<string, XElement> read = name => XDocument.Load(zip.GetEntry(name).Open()).Root;

                    var archive = read("document.xml");
                    Assert.Equal("5.0", (string)archive.Attribute("version"));
                    var documents = archive.Element(DocNs + "content").Elements(DocNs + "document").ToList();
                    Assert.Equal(2, documents.Count);
                    var extensions = documents[1].Elements(DocNs + "extension").ToList();
                    Assert.Equal("Invoice", (string)extensions[0].Attribute(XsiType));
                    Assert.Equal("Rechnung_1.xml", (string)extensions[0].Attribute("datafile"));
                    Assert.Equal("Incoming", (string)extensions[0].Element(DocNs + "property").Attribute("value"));
                    Assert.Equal("File", (string)extensions[1].Attribute(XsiType));
                    Assert.Equal("GS7.pdf", (string)extensions[1].Attribute("name"));
                    Assert.Equal("Lieferant GmbH GS7", (string)documents[1].Element(DocNs + "keywords"));

                    Assert.Equal("Rechnung", (string)read("Rechnung_0.xml").Element(InvNs + "invoice_info").Attribute("invoice_type"));
                    var creditNote = read("Rechnung_1.xml");
                    Assert.Equal("5.0", (string)creditNote.Attribute("version"));
                    Assert.Equal("Gutschrift/Rechnungskorrektur", (string)creditNote.Element(InvNs + "invoice_info").Attribute("invoice_type"));
                    Assert.Equal("GS7", (string)creditNote.Element(InvNs + "invoice_info").Attribute("invoice_id"));
                    Assert.Equal("70001", (string)creditNote.Element(InvNs + "supplier_party").Element(InvNs + "booking_info_bp").Attribute("bp_account_no"));
                    var item = creditNote.Element(InvNs + "invoice_item_list");
                    Assert.Equal("-59.50", (string)item.Element(InvNs + "price_line_amount").Attribute("gross_price_line_amount"));
                    Assert.Equal("3400", (string)item.Element(InvNs + "accounting_info").Attribute("account_no"));
                    Assert.Equal("-59.50", (string)creditNote.Element(InvNs + "total_amount").Attribute("total_gross_amount_excluding_third-party_collection"));
                }
            });
        }

        static FactoryInvoice.InvoiceItem NewItem(decimal gross, params int[] accounts)
        {
            var item = new FactoryInvoice.InvoiceItem("Ware", 1m, new List<FactoryInvoice.PriceLineAmount> { new FactoryInvoice.PriceLineAmount(19m) { GrossAmount = gross } });
            if (accounts.Length > 0)
                item.AccountingInfos = accounts.Select(a => new FactoryInvoice.AccountingInfo("Wareneingang") { Account = a, BUCode = 9 }).ToList();
            return item;
        }

        static FactoryInvoice NewInvoice(List<FactoryInvoice.InvoiceItem> items, decimal totalGross, bool compress)
        {
            var taxLine = new FactoryInvoice.TaxLine(19m) { GrossAmount = totalGross };
            var footer = new FactoryInvoice.FooterInfo(new List<FactoryInvoice.TotalAmount> { new FactoryInvoice.TotalAmount(new List<FactoryInvoice.TaxLine> { taxLine }, totalGross, "EUR") });
            return new FactoryInvoice(FactoryInvoice.InvoiceType.Incoming, new FactoryInvoice.HeaderInfo("R3", new DateTime(2026, 6, 1), FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, new DateTime(2026, 5, 31)),
                                      footer, new FactoryInvoice.InvoiceParty("Filiale 1", "20095", "Hamburg"), new FactoryInvoice.SupplierParty("Lieferant GmbH", "10115", "Berlin"), items, compress);
        }

        [Fact]
        public void ZeroGrossItemsAndItemsPartlyMatchingACompressedGroupAreExportedAndMixedAccountingIsRefused()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                var invoice = NewInvoice(new List<FactoryInvoice.InvoiceItem> { NewItem(100m, 3400, 4400), NewItem(19m, 3400, 4900), NewItem(0m, 3400) }, 119m, true);
                string voucher = Path.Combine(vouchers, "R3.pdf"); File.WriteAllText(voucher, "%PDF");
                invoice.Files = new List<FactoryFile> { new FactoryFile(voucher) };

                new DatevXMLFactory(NewDocument(), new List<FactoryInvoice> { invoice }, work, target, "Paket5.zip").CreateDatevDocumentPackage();

                using (var zip = ZipFile.OpenRead(Path.Combine(target, "Paket5.zip")))
                    Assert.Equal(new[] { "100.00", "19.00", null }, XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Elements(InvNs + "invoice_item_list")
                                 .Select(i => (string)i.Element(InvNs + "price_line_amount").Attribute("gross_price_line_amount")).ToArray());
                Assert.Throws<DatevXMLFactory.DatevXMLValidationFailedException>(() => NewInvoice(new List<FactoryInvoice.InvoiceItem> { NewItem(100m, 3400), NewItem(19m) }, 119m, false));
            });
        }

        [Fact]
        public void ItemWithSeveralPriceLinesIsExportedWithTheirSumUncompressed()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                var item = NewItem(100m, 3400);
                item.PriceLineAmounts.Add(new FactoryInvoice.PriceLineAmount(19m) { GrossAmount = 19m });
                var invoice = NewInvoice(new List<FactoryInvoice.InvoiceItem> { item }, 119m, false);
                string voucher = Path.Combine(vouchers, "R3.pdf"); File.WriteAllText(voucher, "%PDF");
                invoice.Files = new List<FactoryFile> { new FactoryFile(voucher) };

                var result = new DatevXMLFactory(NewDocument(), new List<FactoryInvoice> { invoice }, work, target, "Paket5.zip").CreateDatevDocumentPackage();

                Assert.Equal(119m, result.InvoiceBookingSetSumAmount);
                using (var zip = ZipFile.OpenRead(Path.Combine(target, "Paket5.zip")))
                    Assert.Equal("119.00", (string)XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Element(InvNs + "invoice_item_list")
                                 .Element(InvNs + "price_line_amount").Attribute("gross_price_line_amount"));
            });
        }

        [Fact]
        public void ExchangeRateAndUnitPriceBelowOneAndCostAmountsAreExported()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                string voucher = Path.Combine(vouchers, "R4.pdf"); File.WriteAllText(voucher, "%PDF");
                var invoice = NewInvoice("R4", FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, 119m, 119m, voucher);
                invoice.InvoiceItems[0].NetProductPrice = 0.5m;
                invoice.InvoiceItems[0].AccountingInfos[0].ExchangeRate = 0.85m;
                invoice.InvoiceItems[0].AccountingInfos[0].CostAmount = 12.5m;

                new DatevXMLFactory(NewDocument(), new List<FactoryInvoice> { invoice }, work, target, "Paket5.zip").CreateDatevDocumentPackage();

                using (var zip = ZipFile.OpenRead(Path.Combine(target, "Paket5.zip")))
                {
                    var item = XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Element(InvNs + "invoice_item_list");
                    Assert.Equal("0.50", (string)item.Attribute("net_product_price"));
                    Assert.Equal("0.85", (string)item.Element(InvNs + "accounting_info").Attribute("exchange_rate"));
                    Assert.Equal("12.5", (string)item.Element(InvNs + "accounting_info").Attribute("cost_amount"));
                }
            });
        }

        [Fact]
        public void SumsAreCheckedAlikeUnderACultureWithDotDecimals()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US"); // InPackageFolders restores it
                string voucher = Path.Combine(vouchers, "R5.pdf"); File.WriteAllText(voucher, "%PDF");
                var invoices = new List<FactoryInvoice> { NewInvoice("R5", FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, 119.01m, 119m, voucher) };

                Assert.Equal(119.01m, new DatevXMLFactory(NewDocument(), invoices, work, target, "Paket5.zip").CreateDatevDocumentPackage().InvoiceBookingSetSumAmount);
            });
        }

        [Fact]
        public void CashLedgerTakesDiscountAndCostAmountsUnderGermanCulture()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                var item = new FactoryLedger.FactoryCashLedgerItem(new DateTime(2026, 6, 1), 50m, "Kasse") { DiscountAmount = 2.5m, CostAmount = 12.5m };
                var ledger = new FactoryLedger(new List<FactoryLedger.FactoryCashLedgerItem> { item }, 1000, "Kasse");

                new DatevXMLFactory(NewDocument(), new List<FactoryLedger> { ledger }, work, target, "Kasse5.zip").CreateDatevDocumentPackage();

                using (var zip = ZipFile.OpenRead(Path.Combine(target, "Kasse5.zip")))
                    Assert.Equal("12.5", (string)XDocument.Load(zip.GetEntry("Kassenbuch_0.xml").Open()).Descendants(LedgerNs + "costAmount").Single());
            });
        }

        [Fact]
        public void ValidationRefusesEmptyNumberMissingTypesAndItemsNotMatchingTheTotal()
        {
            InPackageFolders((vouchers, work, target) =>
            {
                var empty = Assert.Throws<DatevXMLFactory.DatevXMLValidationFailedException>(
                    () => new FactoryInvoice.HeaderInfo("", DateTime.Today, FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, DateTime.Today));
                Assert.StartsWith("Die Rechnungsnummer muss angegeben werden", empty.Message);
                Assert.Throws<DatevXMLFactory.DatevXMLValidationFailedException>(
                    () => new FactoryInvoice.HeaderInfo("R1", DateTime.Today, FactoryInvoice.HeaderInfo.InvoiceType.None, DateTime.Today));
                var header = new FactoryInvoice.HeaderInfo("R1", DateTime.Today, FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, DateTime.Today);
                Assert.Throws<DatevXMLFactory.DatevXMLValidationFailedException>(
                    () => new FactoryInvoice(FactoryInvoice.InvoiceType.None, header, null, null, null, null, false));

                string voucher = Path.Combine(vouchers, "R2.pdf"); File.WriteAllText(voucher, "%PDF");
                var invoices = new List<FactoryInvoice> { NewInvoice("R2", FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE, 100m, 119m, voucher) };
                var ex = Assert.Throws<DatevXMLFactory.DatevXMLValidationFailedException>(
                    () => new DatevXMLFactory(NewDocument(), invoices, work, target, "Paket5.zip").CreateDatevDocumentPackage());
                Assert.Contains("weicht mehr als 2 Cent", ex.Message);
                Assert.False(File.Exists(Path.Combine(target, "Paket5.zip")));
            });
        }
    }
}
