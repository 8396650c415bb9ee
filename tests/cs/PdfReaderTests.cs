using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using Ixnovia.Formats.PDF.Reader;
using Ixnovia.Formats.PDF.Reader.PDFTable;
using Xunit;

namespace EM3.CS.Tests
{
    /// <summary>009 PDFReader: reads a PDF through PdfConverter into pages, lines and items, and searches them.</summary>
    public class PdfReaderTests : IDisposable
    {
        private readonly string _folder = PdfTestFiles.NewFolder();

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }

        private static PDF Read(string pdf, string password = "")
        {
            var reader = new PDFReader();
            return reader.AddPDF(pdf, password);
        }

        [Fact]
        public void AddPDF_ReadsPagesLinesAndItemsAtTheirPlaces()
        {
            var pdf = PdfTestFiles.WriteWords(Path.Combine(_folder, "invoice.pdf"),
                new[] { (50.0, 100.0, "Rechnung"), (110.0, 100.0, "4711"), (50.0, 200.0, "Summe"), (300.0, 201.0, "12,50") },
                new[] { (60.0, 50.0, "Seite") });

            var document = Read(pdf);

            Assert.Equal(2, document.Pages.Count);
            var page = document.Pages[0];
            Assert.Equal(new[] { "Rechnung 4711", "Summe 12,50" }, page.Lines.Select(l => string.Join(" ", l.Items.Select(i => i.Text))).ToArray());
            var amount = page.Lines[1].Items[1];
            Assert.Equal(300m, amount.Left);
            Assert.True(amount.Top < 201m && amount.Top + amount.Height > 201m && amount.Width > 20m);
            Assert.Equal("12,50", document.GetNextPDFLineItemsRight("Summe").Single().Text);
            Assert.Equal("Seite", document.Pages[1].Lines.Single().Items.Single().Text);
            Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "invoice.pdf.csv")));
        }

        [Fact]
        public void AddPDF_PageRotatedBy90_ReadsTheLinesAsShown()
        {
            var pdf = PdfTestFiles.WriteRotatedPage(Path.Combine(_folder, "rotated.pdf"), (100.0, 100.0, "Hello World"), (120.0, 100.0, "Second"));

            var page = Read(pdf).Pages.Single();

            Assert.Equal(90, page.Rotation);
            Assert.Equal(new[] { "Hello World", "Second" }, page.Lines.Select(l => string.Join(" ", l.Items.Select(i => i.Text))).ToArray());
            var hello = page.Lines[0].Items[0];
            Assert.True(hello.Top < 100m && hello.Top + hello.Height > 100m && hello.Width > 20m && hello.Width < 30m);
        }

        [Fact]
        public void AddPDF_PageRotatedBy90_GroupsLinesFromTheTopDownUnderGermanCulture()
        {
            // tops 92.82, 96.82 and 101 as the converter writes them: the amount 4 points below "Summe", "Porto" 4.18 below the amount
            var pdf = PdfTestFiles.WriteRotatedPage(Path.Combine(_folder, "rotated-sum.pdf"), (100.0, 100.0, "Summe"), (104.0, 400.0, "12,50"), (108.18, 100.0, "Porto"));
            var culture = Thread.CurrentThread.CurrentCulture;
            try
            {
                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");

                var page = Read(pdf).Pages.Single();

                Assert.Equal(new[] { "Summe 12,50", "Porto" }, page.Lines.Select(l => string.Join(" ", l.Items.Select(i => i.Text))).ToArray());
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void AddPDF_EncryptedPdf_ReadsWithItsPasswordOnly()
        {
            var pdf = PdfTestFiles.Encrypt(PdfTestFiles.WriteWords(Path.Combine(_folder, "plain.pdf"), new[] { (50.0, 100.0, "Geheim") }),
                Path.Combine(_folder, "locked.pdf"), "s3cret");

            var error = Assert.Throws<Exception>(() => Read(pdf));
            Assert.Contains("Exitcode=2", error.Message);
            Assert.Equal("Geheim", Read(pdf, "s3cret").Pages[0].Lines[0].Items[0].Text);
        }

        [Fact]
        public void GetNextPDFLineItemsBelow_UseAllTakesTheWholeLineBelowStartsInRangeOnlyWhatStartsUnderTheWord()
        {
            var pdf = PdfTestFiles.WriteWords(Path.Combine(_folder, "address.pdf"), new[]
            {
                (300.0, 100.0, "Lieferanschrift"),
                (40.0, 120.0, "Filiale"), (300.0, 120.0, "Hauptstr."), (360.0, 120.0, "5"),
                (300.0, 140.0, "54290"), (340.0, 140.0, "Trier")
            });
            var page = Read(pdf).Pages[0];

            var all = page.GetNextPDFLineItemsBelow("Lieferanschrift", PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, true, 1, PDFReader.SearchDirection.Down);
            var starting = page.GetNextPDFLineItemsBelow("Lieferanschrift", PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, 2, PDFReader.SearchDirection.Down);

            Assert.Equal(new[] { "Filiale", "Hauptstr.", "5" }, all.Select(i => i.Text).ToArray());
            Assert.Equal(new[] { "54290", "Trier" }, starting.Select(i => i.Text).ToArray());
        }

        [Fact]
        public void GetTable_TakesTheLinesBetweenHeaderAndFooterIntoTheirColumns()
        {
            var pdf = PdfTestFiles.WriteWords(Path.Combine(_folder, "items.pdf"), new[]
            {
                (50.0, 100.0, "Artikel"), (200.0, 100.0, "Menge"), (300.0, 100.0, "Preis"),
                (50.0, 120.0, "Cola"), (200.0, 120.0, "2"), (300.0, 120.0, "3,80"),
                (50.0, 140.0, "Pfand"), (300.0, 140.0, "0,50"),
                (50.0, 160.0, "Fanta"), (200.0, 160.0, "1"), (300.0, 160.0, "frei"), (380.0, 160.0, "Aktionsware"),
                (50.0, 180.0, "Wasser"), (200.0, 180.0, "6"), (300.0, 180.0, "4,20"),
                (50.0, 200.0, "Summe"), (100.0, 200.0, "netto"), (300.0, 200.0, "8,50")
            });
            var header = new TableTerminationSequence(new List<TableSequenceLine>
            {
                new TableSequenceLine(new List<string> { "Artikel", "Menge" }, TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith)
            }, false);
            var footer = new TableTerminationSequence(new List<TableSequenceLine>
            {
                new TableSequenceLine(new List<string> { "net" }, TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
            }, false);
            var description = new TableDescription("Positionen", new List<TableTerminationSequence> { header }, new List<TableTerminationSequence> { footer },
                new List<TableColumnDescription>
                {
                    new TableColumnDescription("Artikel", 40, 190, TableColumnDescription.ColumnValueRequirements.NoNumber),
                    new TableColumnDescription("Menge", 190, 290, TableColumnDescription.ColumnValueRequirements.Mandatory),
                    new TableColumnDescription("Preis", 290, 380, TableColumnDescription.ColumnValueRequirements.NumericalOnly),
                    new TableColumnDescription("Hinweis", 370, 400, TableColumnDescription.ColumnValueRequirements.StartsInColumn)
                });

            var table = Read(pdf).GetTable(description);

            // a cell needs its words within the column, or only their start for StartsInColumn; an empty cell is left out
            Assert.Equal(new[] { "Cola|2|3,80", "Pfand|0,50", "Fanta|1|frei|Aktionsware", "Wasser|6|4,20" },
                table.Rows.Select(r => string.Join("|", r.TableCells.Select(c => c.CellValue))).ToArray());
        }

        [Fact]
        public void TableSequenceLine_SearchModes_MatchTheirLines()
        {
            var pdf = PdfTestFiles.WriteWords(Path.Combine(_folder, "modes.pdf"), new[]
            {
                (50.0, 100.0, "Pos"), (100.0, 100.0, "Artikel"), (200.0, 100.0, "Preis"),
                (50.0, 120.0, "Cola"), (300.0, 120.0, "3,80"),
                (50.0, 140.0, "Zwischen-"), (100.0, 140.0, "summe"), (300.0, 140.0, "3,80"),
                (50.0, 160.0, "Total"), (300.0, 160.0, "3,80")
            });
            var document = Read(pdf);
            Func<TableSequenceLine.TableTerminationSequenceSearchMode, string[], string> firstRow = (mode, startWords) =>
            {
                var start = new TableTerminationSequence(new List<TableSequenceLine> { new TableSequenceLine(startWords.ToList(), mode) }, false);
                var table = document.GetTable(new TableDescription("t", new List<TableTerminationSequence> { start }, null,
                    new List<TableColumnDescription> { new TableColumnDescription("Text", 40, 290) }));
                return table?.Rows.First().TableCells.Single().CellValue;
            };

            Assert.Equal("Cola", firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.Complete, new[] { "Pos", "Artikel", "Preis" }));
            Assert.Null(firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.Complete, new[] { "Pos", "Preis" }));
            Assert.Equal("Cola", firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.Part, new[] { "Pos", "Preis" }));
            Assert.Null(firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, new[] { "Artikel", "Preis" }));
            Assert.Null(firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.Part, new[] { "Preis", "Pos" }));
            Assert.Equal("Cola", firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInAnyOrderOrLine, new[] { "Preis", "Pos" }));
            Assert.Equal("Total", firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.Contains, new[] { "summe" }));
            Assert.Equal("Total", firstRow(TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText, new[] { "Rabatt", "Zwischen" }));
        }
    }
}
