/*
 * Validates its inputs once in the constructor, then turns either a list of invoices or a list of
 * ledger entries, plus one document, into a zip archive. CreateDatevDocumentPackage runs three
 * steps in order. It empties WorkingPath, has WriteDatevXML let each invoice or ledger and then
 * the document write their XML files into WorkingPath, and has CreateZip pack that whole directory
 * into FinalPath. WorkingPath is the shared staging area, so anything left there would end up in
 * the archive. Failures while writing or zipping are rethrown as
 * DatevXMLValidationFailedException, carrying the original message and stack trace.
 */
using File = System.IO.File;
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO.Compression;
using System.IO;
using DatevCore.DatevDocument;
using DatevCore.DatevCashLedger;
using Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    /// <summary>
    /// Diese Klasse schreibt eine erstellte Datev-XML-Datei in eine Datei.
    /// </summary>
    public class DatevXMLFactory
    {
        public string WorkingPath { get; } = "";

        /// <summary>
        /// Has a private setter because CreateZip strips one trailing slash or backslash from it,
        /// and that change stays on the instance.
        /// </summary>
        public string FinalPath { get; private set; } = "";

        public string ZipName { get; } = "";

        /// <summary>
        /// Raised both for invalid constructor arguments and, wrapped around the original error,
        /// for failures while writing XML or creating the zip.
        /// </summary>
        public class DatevXMLValidationFailedException : ApplicationException
        {
            public DatevXMLValidationFailedException(string message) : base(message)
            {
            }
        }

        /// <summary>
        /// Constructor, nimmt den Pfad zum Arbeitsverzeichnis auf
        /// </summary>
        /// <param name="workingPath">
        /// Pfad zum Arbeitsverzeichnis, in dem alle Datenträger zusammengestellt werden
        /// </param>
        /// <param name="finalPath">Pfad zum Ausgabeverzeichnis, in dem das Zip-Archiv abgelegt wird</param>
        public DatevXMLFactory(FactoryDocument document, List<FactoryInvoice> invoices,  string workingPath, string finalPath,
            string zipName)
        {
            // Validation stops at the first failing check, so the caller sees only one message. A
            // null workingPath or finalPath passes the empty-string test but fails the
            // Directory.Exists check, which returns false for null, so it is reported as an
            // invalid directory.
            if (invoices == null || invoices.Count == 0)
            {
                throw new DatevXMLValidationFailedException(Resources.NoInvoiceListMessage + Environment.NewLine +
                                                            Resources.InvoiceListMessage);
            }
            if (workingPath == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoWorkDirectoryMessage);
            }
            if (!Directory.Exists(workingPath))
            {
                throw new DatevXMLValidationFailedException(Resources.WorkDirectoryInvalidMessage + workingPath + Environment.NewLine +
                                                            Resources.NoDirectoryMessage);
            }
            if (finalPath == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoTargetDirectoryMessage);
            }
            if (!Directory.Exists(finalPath))
            {
                throw new DatevXMLValidationFailedException(Resources.TargetDirectoryInvalidMessage + finalPath + Environment.NewLine +
                                                            Resources.NoDirectoryMessage);
            }
            if (zipName == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoZipFoundMessage);
            }
            Document = document ?? throw new DatevXMLValidationFailedException(Resources.DocumentNotFoundMessage);
            // Only the invoice list is set here; Ledgers stays null, and WriteDatevXML relies on
            // its null check to skip the ledger loop.
            Invoices = invoices;
            this.WorkingPath = workingPath;
            this.FinalPath = finalPath;
            this.ZipName = zipName;
        }

        /// <summary>
        /// Applies the same checks as the invoice constructor, but to ledger entries; Invoices
        /// stays null on instances built this way.
        /// </summary>
        public DatevXMLFactory(FactoryDocument document, List<FactoryLedger> ledgers,  string workingPath, string finalPath,
            string zipName)
        {
            if (ledgers == null || ledgers.Count == 0)
            {
                throw new DatevXMLValidationFailedException(Resources.NoLedgerObjectsMessage + Environment.NewLine +
                                                            Resources.OneLedgerObjectMessage);
            }
            if (workingPath == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoWorkDirectoryMessage);
            }
            if (!Directory.Exists(workingPath))
            {
                throw new DatevXMLValidationFailedException(Resources.WorkDirectoryInvalidMessage + workingPath + Environment.NewLine +
                                                            Resources.NoDirectoryMessage);
            }
            if (finalPath == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoTargetDirectoryMessage);
            }
            if (!Directory.Exists(finalPath))
            {
                throw new DatevXMLValidationFailedException(Resources.TargetDirectoryInvalidMessage + finalPath + Environment.NewLine +
                                                            Resources.NoDirectoryMessage);
            }
            if (zipName == "")
            {
                throw new DatevXMLValidationFailedException(Resources.NoZipFoundMessage);
            }
            Document = document ?? throw new DatevXMLValidationFailedException(Resources.DocumentNotFoundMessage);
            Ledgers = ledgers;
            this.WorkingPath = workingPath;
            this.FinalPath = finalPath;
            this.ZipName = zipName;
        }

        public FactoryDocument Document { get; }

        public List<FactoryInvoice> Invoices { get; }

        public List<FactoryLedger> Ledgers { get;}

        /// <summary>
        /// Methode leert das Arbeitsverzeichnis, schreibt alle XML-Dateien und fügt sie in einem Zip-Archiv im Ausgabeverzeichnis zusammen
        /// </summary>
        /// <returns>Anzahl, Summen und Belegzuordnungen der geschriebenen XML-Dateien</returns>
        public WriteDatevXMLResult CreateDatevDocumentPackage()
        {
            // Clears only the top level and each direct subdirectory, deleting their files and
            // then the emptied subdirectory. This must run before writing, so files from an
            // earlier run do not end up in the new archive.
            foreach (string Filename in Directory.GetFiles(this.WorkingPath))
            {
                if (File.Exists(Filename))
                {
                    File.Delete(Filename);
                }
            }
            foreach (string Dir in Directory.GetDirectories(this.WorkingPath))
            {
                foreach (string Filename in Directory.GetFiles(Dir))
                {
                    if (File.Exists(Filename))
                    {
                        File.Delete(Filename);
                    }
                }

                if (Directory.Exists(Dir))
                {
                    Directory.Delete(Dir);
                }
            }

            // The zip is created only after all XML files exist; if writing throws, CreateZip is
            // never reached and no archive is made.
            WriteDatevXMLResult result = WriteDatevXML();

            CreateZip();

            return result;

        }

    /// <summary>
    /// Holds the counts and totals of one WriteDatevXML run. VoucherFileCombinations maps each
    /// generated XML file name to the names of the files attached to that invoice or ledger, and
    /// has entries only for those with at least one file.
    /// </summary>
    public struct WriteDatevXMLResult
	{
        public int XMLInvoices;

        public int XMLCashLedgers;

        public Dictionary<string, List<string>> VoucherFileCombinations;

        public decimal InvoiceBookingSetSumAmount;

        public decimal CashLedgerSumAmount;
    };
        /// <summary>
        /// Writes one XML file per invoice and per ledger into WorkingPath, summing the amount each
        /// WriteToDatevXML call returns. It then lets the document write its own file with both
        /// lists, either of which may be null. The result is filled only after everything succeeds;
        /// any exception is wrapped, so no partial result is returned.
        /// </summary>
        public WriteDatevXMLResult WriteDatevXML()
        {
            WriteDatevXMLResult result = new WriteDatevXMLResult
            {
                XMLInvoices = 0,
                XMLCashLedgers = 0,
                VoucherFileCombinations = null,
                InvoiceBookingSetSumAmount = 0,
                CashLedgerSumAmount = 0
            };

            int XMLInvoices = 0;
            int XMLCashLedgers = 0;
            decimal InvoiceBookingSetSumAmount = 0;
            decimal CashLedgerSumAmount = 0;
            Dictionary<string, List<string>> VoucherFileCombinations = new Dictionary<string, List<string>>();
            try
            {

                if (Invoices != null && Invoices.Count > 0)
                {
                    for (int counter = 0; counter <= Invoices.Count - 1; counter++)
                    {
                        // Names come from the list index, e.g. three invoices give Rechnung_0.xml
                        // to Rechnung_2.xml. The ledger loop uses its own Kassenbuch_ prefix, so
                        // keys in VoucherFileCombinations cannot collide and Add never sees a
                        // duplicate.
                        string xmlFileName = "Rechnung_" + counter.ToString() + ".xml";
                        decimal workingTotalForInvoice = Invoices[counter].WriteToDatevXML(xmlFileName, this.WorkingPath,
                            Document.GeneratingInfoProperty);

                        InvoiceBookingSetSumAmount += workingTotalForInvoice;

                        XMLInvoices++;

                        if (Invoices[counter].Files != null && Invoices[counter].Files.Count > 0)
                        {
                            List<string> FilesUsedWithCurrentInvoice =
                                ((from CurrentFile in Invoices[counter].Files
                                    select CurrentFile.FileName)).ToList<string>();

                            VoucherFileCombinations.Add(xmlFileName, FilesUsedWithCurrentInvoice);
                        }
                    }
                }

                if (Ledgers != null && Ledgers.Count > 0)
                {
                    for (int counter = 0; counter <= Ledgers.Count - 1; counter++)
                    {
                        string xmlFileName = "Kassenbuch_" + counter.ToString() + ".xml";
                        decimal workingTotalForLedger =
                            Ledgers[counter].WriteToDatevXML(xmlFileName, this.WorkingPath, Document.GeneratingInfoProperty);

                        CashLedgerSumAmount += workingTotalForLedger;

                        XMLCashLedgers++;

                        if (Ledgers[counter].Files != null && Ledgers[counter].Files.Count > 0)
                        {
                            List<string> FilesUsedWithCurrentInvoice =
                                (from CurrentFile in Ledgers[counter].Files
                                    select CurrentFile.FileName).ToList<string>();

                            VoucherFileCombinations.Add(xmlFileName, FilesUsedWithCurrentInvoice);
                        }
                    }
                }

                // Runs after all single files are written and receives the same lists used by the
                // loops above.
                Document.WriteToDatevXML(this.WorkingPath, Invoices, Ledgers);
            }
            catch (Exception e)
            {
                throw new DatevXMLValidationFailedException(Resources.XMLFileErrorMessage + Environment.NewLine +
                                                            e.Message + Environment.NewLine + e.StackTrace);
            }

            result.XMLInvoices = XMLInvoices;
            result.XMLCashLedgers = XMLCashLedgers;
            result.VoucherFileCombinations = VoucherFileCombinations;
            result.InvoiceBookingSetSumAmount = InvoiceBookingSetSumAmount;
            result.CashLedgerSumAmount = CashLedgerSumAmount;

            return result;
        }

        private void CreateZip()
        {
            try
            {
                // Removes a single trailing separator before joining. For example, FinalPath
                // C:\out\ and ZipName export give C:\out\export.zip. A name already ending in .zip
                // in any letter case is kept as it is, and the name is trimmed only when the
                // extension is appended.
                if (FinalPath.EndsWith("\\") | FinalPath.EndsWith("/"))
                {
                    FinalPath = FinalPath.Substring(0, FinalPath.Length - 1);
                }

                string Filename = FinalPath + "\\" + ZipName;
                if (!Filename.ToLower().EndsWith(".zip"))
                {
                    Filename = Filename.Trim() + ".zip";
                }

                // Packs the whole working directory. ZipFile.CreateFromDirectory throws if a file
                // already exists at Filename, and that error is wrapped below like any other.
                ZipFile.CreateFromDirectory(this.WorkingPath, Filename);
            }
            catch (Exception e)
            {
                throw new  DatevXMLValidationFailedException(Resources.ZipErrorMessage + Environment.NewLine +
                                                             e.Message + Environment.NewLine + e.StackTrace);
            }
        }
    }
}
