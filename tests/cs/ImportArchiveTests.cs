using System;
using System.IO;
using System.Linq;
using Ixnovia.Framework.Archive;
using Xunit;

namespace EM3.CS.Tests
{
    public class VoucherMeta : ImportArchiveVoucherMetadataBase
    {
        public string InvoiceNo { get; set; }
    }

    public class ImportArchiveTests
    {
        [Fact]
        public void ArchivedFileIsExtractedWithItsMetadata()
        {
            string root = Path.Combine(Path.GetTempPath(), "em3-archive-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            string source = Path.Combine(root, "invoice.pdf");
            File.WriteAllText(source, "voucher content");
            string target = Directory.CreateDirectory(Path.Combine(root, "out")).FullName;

            var archive = new FileSystemImportArchive<VoucherMeta>(Directory.CreateDirectory(Path.Combine(root, "archive")).FullName, "1000");
            string id = archive.ArchiveFile(source);
            archive.AddVoucherMetadata(id, new VoucherMeta { Id = "V1", InvoiceNo = "R-42" });
            archive.CloseElement(id, 1, new DateTime(2026, 1, 1), new DateTime(2026, 1, 31), false, "ok");
            archive.ExtractFile(id, target);

            Assert.Equal("voucher content", File.ReadAllText(Path.Combine(target, "invoice.pdf")));
            var element = archive.GetElements().Single();
            Assert.Equal(1, element.VoucherCount);
            Assert.Equal("R-42", archive.GetVoucherMetadata(id, "V1").InvoiceNo);
        }

        [Fact]
        public void QuotesAndNullCommentSurviveReopeningTheArchive()
        {
            string root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "em3-archive-" + Guid.NewGuid().ToString("N"))).FullName;
            string source = Path.Combine(root, "invoice.pdf");
            File.WriteAllText(source, "voucher content");
            string path = Directory.CreateDirectory(Path.Combine(root, "archive")).FullName;
            var archive = new FileSystemImportArchive<VoucherMeta>(path, "1000");
            string quoted = archive.ArchiveFile(source);
            string uncommented = archive.ArchiveFile(source);
            archive.AddVoucherMetadata(quoted, new VoucherMeta { Id = "V1", InvoiceNo = "R \"42\"" });
            archive.CloseElement(quoted, 1, DateTime.Today, DateTime.Today, false, "Lieferant \"Zur Post\"");
            archive.CloseElement(uncommented, 0, DateTime.Today, DateTime.Today, false, null);

            var reopened = new FileSystemImportArchive<VoucherMeta>(path, "1000");
            Assert.Equal("Lieferant \"Zur Post\"", reopened.GetElements(e => e.ElementId == quoted).Single().Comment);
            Assert.Equal("", reopened.GetElements(e => e.ElementId == uncommented).Single().Comment);
            Assert.Equal("R \"42\"", reopened.GetVoucherMetadata(quoted, "V1").InvoiceNo);
        }

        [Fact]
        public void UnknownElementAndMissingFileAreRefusedWithTheirMessages()
        {
            string root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "em3-archive-" + Guid.NewGuid().ToString("N"))).FullName;
            var archive = new FileSystemImportArchive<VoucherMeta>(root, "1000");

            var unknown = Assert.Throws<ApplicationException>(() => archive.ExtractFile("no-such-id", root));
            Assert.Contains("no-such-id", unknown.Message);
            var missing = Assert.Throws<FileNotFoundException>(() => archive.ArchiveFile(Path.Combine(root, "missing.pdf")));
            Assert.Contains("missing.pdf", missing.Message);
        }
    }
}
