using System;
using System.Globalization;
using System.IO;
using System.Linq;
using Xunit;

namespace EM3.CS.Tests
{
    /// <summary>012 PdfConverter: a PDF to the word list that 009 reads.</summary>
    public class PdfConverterTests : IDisposable
    {
        private readonly string _folder = PdfTestFiles.NewFolder();

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }

        [Fact]
        public void Converter_WritesPerPageTheWordsWithCornersInPointsFromTheTopLeft()
        {
            var pdf = PdfTestFiles.WriteWords(Path.Combine(_folder, "invoice.pdf"),
                new[] { (50.0, 100.0, "Rechnung"), (300.0, 200.0, "12,50") },
                new[] { (60.0, 50.0, "Seite") });
            var output = Path.Combine(_folder, "out.txt");

            Assert.Equal(0, PdfTestFiles.RunConverter(pdf, output));

            var lines = File.ReadAllLines(output);
            Assert.Equal("<1, 0>", lines[0]);
            Assert.Contains("<2, 0>", lines);
            var word = lines.Select(l => l.Split('\t')).Single(f => f.Length > 8 && f[8] == "12,50");
            Assert.Equal(13, word.Length);
            Assert.DoesNotContain(word.Take(8).Concat(new[] { word[10], word[12] }), n => n.Contains("E") || n.Contains(","));
            var n0 = word.Take(8).Select(n => decimal.Parse(n, CultureInfo.InvariantCulture)).ToArray();
            // corners top left, top right, bottom right, bottom left; the baseline at y = 200 lies between top and bottom
            Assert.Equal(300m, n0[0]);
            Assert.True(n0[1] < 200m && n0[7] > 200m && n0[1] == n0[3] && n0[5] == n0[7]);
            Assert.True(n0[2] > n0[0] && n0[2] == n0[4] && n0[6] == n0[0]);
            Assert.Equal("Helvetica", word[9]);
            Assert.Equal("10", word[12]);
            var secondPage = lines.SkipWhile(l => l != "<2, 0>").Skip(1).Single(l => l.Length > 0).Split('\t');
            Assert.Equal(new[] { "60", "Seite" }, new[] { secondPage[0], secondPage[8] });
        }

        [Fact]
        public void Converter_EncryptedPdf_NeedsItsPassword()
        {
            var pdf = PdfTestFiles.Encrypt(PdfTestFiles.WriteWords(Path.Combine(_folder, "plain.pdf"), new[] { (50.0, 100.0, "Geheim") }),
                Path.Combine(_folder, "locked.pdf"), "s3cret");
            var output = Path.Combine(_folder, "out.txt");

            Assert.Equal(2, PdfTestFiles.RunConverter(pdf, output));
            Assert.Equal(2, PdfTestFiles.RunConverter(pdf, output, "wrong"));
            Assert.False(File.Exists(output));
            Assert.Equal(0, PdfTestFiles.RunConverter(pdf, output, "s3cret"));
            Assert.Contains(File.ReadAllLines(output), l => l.Split('\t').Length == 13 && l.Split('\t')[8] == "Geheim");
        }

        [Fact]
        public void Converter_RejectsBadArgumentsAndUnreadableFiles()
        {
            var notAPdf = Path.Combine(_folder, "notes.pdf");
            File.WriteAllText(notAPdf, "no pdf at all");

            Assert.Equal(3, PdfTestFiles.RunConverter(notAPdf));
            Assert.Equal(3, PdfTestFiles.RunConverter(notAPdf, "a", "b", "c"));
            Assert.Equal(1, PdfTestFiles.RunConverter(notAPdf, Path.Combine(_folder, "out.txt")));
            Assert.Equal(1, PdfTestFiles.RunConverter(Path.Combine(_folder, "missing.pdf"), Path.Combine(_folder, "out.txt")));
        }
    }
}
