/*
 * Dumps a PDF's page text with coordinates to a text file. Main checks for two or three arguments,
 * registers the library keys and passes the input path, output path and optional password to
 * ParsePdf. ParsePdf loads the document, unlocks it if encrypted, and writes each page as a header
 * line with page number and rotation followed by that page's text. Any failure returns an error
 * code before the output file is written, and Main returns that code as the process exit status.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Reflection;

using GdPicture14;

namespace PdfConverter {
    class Program {
        /// <summary>
        /// These numbers become the process exit status, so scripts calling the tool may depend on
        /// them.
        /// </summary>
        private enum ExitCode {
            Success = 0,
            ReadPdfFailed = 1,
            PasswordWrongOrMissing = 2,
            WrongOrMissingArguments = 3
        }

        static int Main(string[] args) {
            System.Console.WriteLine("Ixnovia PDFConverter 22.5.1.0 (c) Ixnovia 2022");
            // Two arguments mean no password; a third is taken as the password.
            if (args.Count() < 2 || args.Count() > 3) {
                System.Console.WriteLine(@"Usage: PdfConverter.exe ""PDF-File"" ""Output-File"" [""Password""]");
                return (int)ExitCode.WrongOrMissingArguments;
            }

            var oLicenseManager = new LicenseManager();
            oLicenseManager.RegisterKEY("LICENSE-KEY-PLACEHOLDER-1");
            oLicenseManager.RegisterKEY("LICENSE-KEY-PLACEHOLDER-2");
            string version = Assembly.GetAssembly(typeof(GdPicture14.GdPicturePDF)).GetName().Version.ToString();

            var pdfFile = args[0];
            var csvFile = args[1];
            var password = "";

            if (args.Count() == 3) {
                password = args[2];
            }

            return (int)ParsePdf(pdfFile, csvFile, password);
        }

        private static ExitCode ParsePdf(string pdfFile, string csvFile, string password = "") {
            using (var oPDF = new GdPicturePDF()) {
                oPDF.LoadFromFile(pdfFile, true); // load source document
                if (oPDF.GetStat() != 0)
                    return ExitCode.ReadPdfFailed;

                if (oPDF.IsEncrypted()) {
                    // An encrypted file with no password given is rejected without trying to
                    // unlock it.
                    if (string.IsNullOrEmpty(password)) {
                        return ExitCode.PasswordWrongOrMissing;
                    }

                    oPDF.SetPassword(password);
                    if (oPDF.GetStat() != 0) {
                        return ExitCode.PasswordWrongOrMissing;
                    }
                }

                var pages = oPDF.GetPageCount(); // retrieve page count of the document
                if (pages == 0)
                    return ExitCode.ReadPdfFailed;

                var sb = new StringBuilder();
                // Pages are numbered from 1, so a 3-page file gives i = 1, 2, 3.
                for (int i = 1; i <= pages; i++) {
                    if (oPDF.SelectPage(i) != 0) // select page
                        return ExitCode.ReadPdfFailed;

                    var text = oPDF.GetPageTextWithCoords("\t");

                    if (oPDF.GetStat() != 0) // extract text and coordinates
                        return ExitCode.ReadPdfFailed;

                    var rotation = oPDF.GetPageRotation();

                    // A blank line separates pages, with none before the first; page 2 at rotation
                    // 90 gets a blank line and then "<2, 90>".
                    if (i > 1)
                        sb.AppendLine();

                    sb.AppendLine($"<{i}, {rotation}>");
                    sb.Append(text);
                }

                oPDF.CloseDocument();
                // Written only after every page succeeded, so a mid-loop failure leaves no new
                // output.
                File.WriteAllText(csvFile, sb.ToString());
            }
            return ExitCode.Success;
        }
    }
}
