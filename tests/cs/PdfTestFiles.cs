using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using PdfSharp.Pdf.IO;
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Fonts.Standard14Fonts;
using UglyToad.PdfPig.Writer;

namespace EM3.CS.Tests
{
    /// <summary>
    /// Writes the small PDFs of the PDF tests: words in Helvetica 10 at (x, baseline y) in PDF points from the top left
    /// (PdfPig), an encrypted copy (PDFsharp) and a PDF with an embedded file and XMP metadata.
    /// </summary>
    internal static class PdfTestFiles
    {
        public static string NewFolder()
        {
            var folder = Path.Combine(Path.GetTempPath(), "em3-pdf-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }

        /// <summary>One array of (x, y, text) a page.</summary>
        public static string WriteWords(string path, params (double X, double Y, string Text)[][] pages)
        {
            var builder = new PdfDocumentBuilder();
            var font = builder.AddStandard14Font(Standard14Font.Helvetica);
            foreach (var words in pages)
            {
                var page = builder.AddPage(PageSize.A4);
                foreach (var word in words)
                {
                    page.AddText(word.Text, 10, new PdfPoint(word.X, page.PageSize.Height - word.Y), font);
                }
            }

            File.WriteAllBytes(path, builder.Build());
            return path;
        }

        public static string Encrypt(string source, string target, string password)
        {
            using (var document = PdfReader.Open(source, PdfDocumentOpenMode.Modify))
            {
                document.SecuritySettings.UserPassword = password;
                document.SecuritySettings.OwnerPassword = password + "-owner";
                document.Save(target);
            }

            return target;
        }

        /// <summary>A one-page PDF written by hand with an embedded file and XMP metadata, as a ZUGFeRD invoice has them.</summary>
        public static string WriteWithEmbeddedFileAndXmp(string path, string fileName, byte[] content, string xmp)
        {
            var xmpBytes = Encoding.UTF8.GetBytes(xmp);
            var objects = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R /Metadata 4 0 R /Names << /EmbeddedFiles << /Names [(" + fileName + ") 6 0 R] >> >> >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] >>",
                "<< /Type /Metadata /Subtype /XML /Length " + xmpBytes.Length + " >>\nstream\n" + Encoding.GetEncoding(28591).GetString(xmpBytes) + "\nendstream",
                "<< /Type /EmbeddedFile /Length " + content.Length + " >>\nstream\n" + Encoding.GetEncoding(28591).GetString(content) + "\nendstream",
                "<< /Type /Filespec /F (" + fileName + ") /UF (" + fileName + ") /EF << /F 5 0 R >> >>"
            };
            return WriteObjects(path, objects);
        }

        /// <summary>A page rotated by 90 degrees whose lines run upwards on the unrotated page, so they read left to right as shown.</summary>
        public static string WriteRotatedPage(string path, params (double X, double Y, string Text)[] lines)
        {
            var content = string.Concat(lines.Select(l => FormattableString.Invariant($"BT /F1 10 Tf 0 1 -1 0 {l.X} {l.Y} Tm ({l.Text}) Tj ET\n")));
            return WriteObjects(path,
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Rotate 90 /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                "<< /Length " + content.Length + " >>\nstream\n" + content + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>");
        }

        // Writes the objects (numbered from 1, the first the catalog) with their cross-reference table.
        private static string WriteObjects(string path, params string[] objects)
        {
            var pdf = new StringBuilder("%PDF-1.7\n");
            var offsets = new int[objects.Length];
            for (int i = 0; i < objects.Length; i++)
            {
                offsets[i] = pdf.Length;
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }

            var xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objects.Length + 1).Append("\n0000000000 65535 f \n");
            foreach (var offset in offsets)
            {
                pdf.Append(offset.ToString("0000000000")).Append(" 00000 n \n");
            }

            pdf.Append("trailer\n<< /Size ").Append(objects.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            File.WriteAllBytes(path, Encoding.GetEncoding(28591).GetBytes(pdf.ToString()));
            return path;
        }

        /// <summary>PdfConverter/PdfConverter.exe below the test output, where 009 starts it.</summary>
        public static string ConverterPath =>
            Path.Combine(Path.GetDirectoryName(typeof(PdfTestFiles).Assembly.Location), "PdfConverter", "PdfConverter.exe");

        /// <summary>Runs PdfConverter as 009 does and returns its exit code.</summary>
        public static int RunConverter(params string[] arguments)
        {
            var start = new ProcessStartInfo
            {
                FileName = ConverterPath,
                Arguments = string.Join(" ", Array.ConvertAll(arguments, a => "\"" + a + "\"")),
                CreateNoWindow = true,
                UseShellExecute = false,
                RedirectStandardOutput = true
            };
            using (var process = Process.Start(start))
            {
                process.StandardOutput.ReadToEnd();
                process.WaitForExit(30000);
                return process.ExitCode;
            }
        }
    }
}
