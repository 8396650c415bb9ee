using System;
using System.IO;
using System.Linq;
using System.Text;
using Ixnovia.Formats.PDF.Reader;
using Ixnovia.Formats.PDF.Reader.AddOns;
using Xunit;

namespace EM3.CS.Tests
{
    /// <summary>010 PDFAddOns: XMP metadata and embedded files of a PDF, as the ZUGFeRD parsers read them.</summary>
    public class PdfAddOnsTests : IDisposable
    {
        private readonly string _folder = PdfTestFiles.NewFolder();

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }

        private const string Xmp = "<x:xmpmeta xmlns:x=\"adobe:ns:meta/\"><rdf:RDF xmlns:rdf=\"http://www.w3.org/1999/02/22-rdf-syntax-ns#\">"
            + "<rdf:Description xmlns:fx=\"urn:factur-x:pdfa:CrossIndustryDocument:invoice:1p0#\"><fx:ConformanceLevel>EN 16931</fx:ConformanceLevel>"
            + "</rdf:Description></rdf:RDF></x:xmpmeta>";

        private const string InvoiceXml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><rsm:CrossIndustryInvoice xmlns:rsm=\"urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100\"/>";

        private string WriteInvoicePdf()
        {
            return PdfTestFiles.WriteWithEmbeddedFileAndXmp(Path.Combine(_folder, "zugferd.pdf"), "factur-x.xml", Encoding.UTF8.GetBytes(InvoiceXml), Xmp);
        }

        [Fact]
        public void AddOns_ReadTheXmpAndTheEmbeddedInvoiceXml()
        {
            var pdf = WriteInvoicePdf();
            var addOns = new PDFAddOns();

            Assert.Contains("<fx:ConformanceLevel>EN 16931</fx:ConformanceLevel>", addOns.GetMetaData(pdf, ""));
            Assert.Equal(new[] { "factur-x.xml" }, addOns.GetEmbeddedFileNames(pdf, "").ToArray());
            Assert.Equal(InvoiceXml, Encoding.UTF8.GetString(addOns.ReadEmbeddedFile(pdf, "", "factur-x.xml")));
            var files = addOns.ReadEmbeddedFiles(pdf, "");
            Assert.Equal("0:factur-x.xml", files.Keys.Single());
            Assert.Equal(InvoiceXml, Encoding.UTF8.GetString(files.Values.Single()));
            Assert.Null(addOns.ReadEmbeddedFile(pdf, "", "other.xml"));
        }

        [Fact]
        public void AddOns_EncryptedPdf_NeedsItsPassword()
        {
            var pdf = PdfTestFiles.Encrypt(WriteInvoicePdf(), Path.Combine(_folder, "locked.pdf"), "s3cret");
            var addOns = new PDFAddOns();

            var missing = Assert.Throws<PDFException>(() => addOns.ReadEmbeddedFiles(pdf, ""));
            Assert.Equal("The PDF is encrypted, but no password was given!", missing.Message);
            var wrong = Assert.Throws<PDFException>(() => addOns.GetMetaData(pdf, "wrong"));
            Assert.StartsWith("Error while reading the PDF! Error code: ", wrong.Message);
            Assert.Equal(InvoiceXml, Encoding.UTF8.GetString(addOns.ReadEmbeddedFile(pdf, "s3cret", "factur-x.xml")));
        }
    }
}
