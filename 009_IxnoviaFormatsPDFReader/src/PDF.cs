using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using Ixnovia.Formats.PDF.Reader.PDFTable;
using Ixnovia.Formats.PDF.Reader.Properties;

namespace Ixnovia.Formats.PDF.Reader
{
    public class PDF : IDisposable
    {
        public delegate void ReadingPageEventHandler(int PageNo);

        private ItemSearchCore _ItemSearchCore;

        private string _CurrentPDFFileName = "";
        private string _Password = "";
        private bool _DisposedValue;

        public event ReadingPageEventHandler ReadingPage;

        private class CoordinateComparer0 : IComparer<string[]>
        {
            public int Compare(string[] l, string[] r)
            {
                var result = 0;
                if (Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) > Convert.ToDecimal(r[1], CultureInfo.InvariantCulture))
                {
                    result = 1;
                }

                if (Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) < Convert.ToDecimal(r[1], CultureInfo.InvariantCulture))
                {
                    result = -1;
                }

                if (Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) == Convert.ToDecimal(r[1], CultureInfo.InvariantCulture) && Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) > Convert.ToDecimal(r[0], CultureInfo.InvariantCulture))
                {
                    result = 1;
                }

                if (Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) == Convert.ToDecimal(r[1], CultureInfo.InvariantCulture) && Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) < Convert.ToDecimal(r[0], CultureInfo.InvariantCulture))
                {
                    result = -1;
                }
                return result;
            }
        }

        private class CoordinateComparer90 : IComparer<string[]>
        {
            public int Compare(string[] l, string[] r)
            {
                var result = 0;
                if (Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) > Convert.ToDecimal(r[0], CultureInfo.InvariantCulture))
                {
                    result = 1;
                }

                if (Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) < Convert.ToDecimal(r[0], CultureInfo.InvariantCulture))
                {
                    result = -1;
                }

                if (Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) == Convert.ToDecimal(r[0], CultureInfo.InvariantCulture) && Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) < Convert.ToDecimal(r[1], CultureInfo.InvariantCulture))
                {
                    result = 1;
                }

                if (Convert.ToDecimal(l[0], CultureInfo.InvariantCulture) == Convert.ToDecimal(r[0], CultureInfo.InvariantCulture) && Convert.ToDecimal(l[1], CultureInfo.InvariantCulture) > Convert.ToDecimal(r[1], CultureInfo.InvariantCulture))
                {
                    result = -1;
                }
                return result;
            }
        }


        public PDF()
        {
            _ItemSearchCore = new ItemSearchCore(this);
        }

        /// <summary>
        /// Dateiname der PDF-Datei
        /// </summary>
        public string PDFFileName => _CurrentPDFFileName;

        /// <summary>
        /// Seiten des PDF-Dokuments
        /// </summary>
        public List<PDFPage> Pages { get; private set; }


        /// <summary>
        /// Gibt an, ob die PDF-Datei Text enthält (true) oder nicht (false)
        /// </summary>
        public bool HasText { get; private set; }


        /// <summary>
        /// PDF-Datei einlesen
        /// </summary>
        /// <param name="pDFFileName">Dateiname der PDF-Datei</param>
        /// <param name="lineTopTolerance">Toleranzwert, ob ein Textelement der gleichen Zeile in diese Zeile hereinragt</param>
        /// <param name="textItemsToExclude">Liste von Textelementen, die beim Einlesen nicht berücksichtigt werden sollen</param>
        /// <param name="password">Passwort für passwortgeschützte PDF-Dateien</param>
        public void Read(string pDFFileName, decimal lineTopTolerance, List<string> textItemsToExclude, string password)
        {
            _CurrentPDFFileName = pDFFileName;

            _Password = password;

            HasText = false;

            if (Pages != null)
            {
                Pages.Clear();
            }
            else
            {
                Pages = new List<PDFPage>();
            }

            // Read pdf file with pdf converter to tab delimited text
            var csvFilePath = Path.Combine(Path.GetTempPath(), Path.GetFileName(pDFFileName) + ".csv");
            ConvertPdfToCsv(pDFFileName, csvFilePath);

            // Read pdf file as tab delimited csv
            var allLines = File.ReadAllLines(csvFilePath);

            var pageNo = -1;
            var pageOrientation = 0;
            var lines = new List<string[]>();
            foreach (var line in allLines)
            {
                if (line.StartsWith("<"))
                {
                    // New page starts
                    if (pageNo > -1)
                    {
                        Pages.Add(ReadPage(pageNo, pageOrientation, lines, lineTopTolerance, textItemsToExclude));
                    }

                    lines.Clear();
                    var tags = line.Split(new[] { '<', ',', '>' }, StringSplitOptions.RemoveEmptyEntries);
                    pageNo = int.Parse(tags[0].Trim());
                    pageOrientation = int.Parse(tags[1].Trim());
                }
                else
                {
                    // Add text line
                    lines.Add(line.Split(new[] { '\t' }, StringSplitOptions.None));
                }
            }
            // Add last page
            Pages.Add(ReadPage(pageNo, pageOrientation, lines, lineTopTolerance, textItemsToExclude));

            // Delete converted file
            File.Delete(csvFilePath);
        }


        private PDFPage ReadPage(int page, int orientation, List<string[]> lines, decimal lineTopTolerance, List<string> textItemsToExclude)
        {
            if (orientation == 180 || orientation == 270)
            {
                throw new UntestedPageRotationException(Resources.InDocumentMessage + " " + _CurrentPDFFileName + Resources.RotationMessage + " " + orientation.ToString() + Resources.DiscoveredMessage + "\r\n " + Resources.CallIxnoviaMessage);
            }

            lines.RemoveAll(l => l == null || l.Length != 13);
            if (orientation == 90)
            {
                lines.Sort(new CoordinateComparer90());
            }
            else
            {
                lines.Sort(new CoordinateComparer0());
            }

            var pDFPage = new PDFPage(page, this);
            pDFPage.Rotation = orientation;
            foreach (var line in lines)
            {
                var text = line[8].Trim();
                if (text.Length > 0 && textItemsToExclude != null && textItemsToExclude.Count > 0)
                {
                    foreach (var item in textItemsToExclude)
                    {
                        text = text.Replace(item, "");
                    }
                }

                if (text.Length > 0)
                {
                    decimal x = default(decimal);
                    decimal num = default(decimal);
                    decimal width = default(decimal);
                    decimal height = default(decimal);
                    decimal y = default(decimal);
                    switch (orientation)
                    {
                        case 0:
                            // Left Bottom
                            x = Convert.ToDecimal(line[0], CultureInfo.InvariantCulture);
                            num = Convert.ToDecimal(line[1], CultureInfo.InvariantCulture);
                            var x2 = Convert.ToDecimal(line[2], CultureInfo.InvariantCulture);
                            var y2 = Convert.ToDecimal(line[3], CultureInfo.InvariantCulture);
                            var y3 = Convert.ToDecimal(line[4], CultureInfo.InvariantCulture);
                            var x3 = Convert.ToDecimal(line[5], CultureInfo.InvariantCulture);
                            y = Convert.ToDecimal(line[6], CultureInfo.InvariantCulture);
                            height = Convert.ToDecimal(line[7], CultureInfo.InvariantCulture) - num;
                            width = y3 - y;
                            break;
                        case 90:
                            x = Convert.ToDecimal(line[1], CultureInfo.InvariantCulture) * -1m;
                            num = Convert.ToDecimal(line[0], CultureInfo.InvariantCulture);
                            y2 = Convert.ToDecimal(line[3], CultureInfo.InvariantCulture) * -1m;
                            x2 = Convert.ToDecimal(line[2], CultureInfo.InvariantCulture);
                            y3 = Convert.ToDecimal(line[5], CultureInfo.InvariantCulture) * -1m;
                            var x4 = Convert.ToDecimal(line[4], CultureInfo.InvariantCulture);
                            y = Convert.ToDecimal(line[7], CultureInfo.InvariantCulture) * -1m;
                            x3 = Convert.ToDecimal(line[6], CultureInfo.InvariantCulture);
                            width = Math.Abs(Convert.ToDecimal(line[7], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[3], CultureInfo.InvariantCulture));
                            height = Math.Abs(Convert.ToDecimal(line[4], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[0], CultureInfo.InvariantCulture));
                            break;
                        case 180:
                            // Right Top
                            x = Convert.ToDecimal(line[4], CultureInfo.InvariantCulture);
                            num = Convert.ToDecimal(line[5], CultureInfo.InvariantCulture);
                            x2 = Convert.ToDecimal(line[6], CultureInfo.InvariantCulture);
                            y2 = Convert.ToDecimal(line[7], CultureInfo.InvariantCulture);
                            x4 = Convert.ToDecimal(line[0], CultureInfo.InvariantCulture);
                            var num2 = Convert.ToDecimal(line[1], CultureInfo.InvariantCulture);
                            y = Convert.ToDecimal(line[2], CultureInfo.InvariantCulture);
                            y3 = Convert.ToDecimal(line[3], CultureInfo.InvariantCulture);
                            width = Math.Abs(Convert.ToDecimal(line[0], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[2], CultureInfo.InvariantCulture));
                            height = Math.Abs(Convert.ToDecimal(line[1], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[7], CultureInfo.InvariantCulture));
                            break;
                        case 270:
                            x = Convert.ToDecimal(line[1], CultureInfo.InvariantCulture);
                            num = Convert.ToDecimal(line[0], CultureInfo.InvariantCulture) * -1m;
                            y2 = Convert.ToDecimal(line[3], CultureInfo.InvariantCulture);
                            x2 = Convert.ToDecimal(line[2], CultureInfo.InvariantCulture) * -1m;
                            y3 = Convert.ToDecimal(line[5], CultureInfo.InvariantCulture);
                            num2 = Convert.ToDecimal(line[4], CultureInfo.InvariantCulture) * -1m;
                            y = Convert.ToDecimal(line[7], CultureInfo.InvariantCulture);
                            x4 = Convert.ToDecimal(line[6], CultureInfo.InvariantCulture) * -1m;
                            width = Math.Abs(Convert.ToDecimal(line[3], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[1], CultureInfo.InvariantCulture));
                            height = Math.Abs(Convert.ToDecimal(line[0], CultureInfo.InvariantCulture) - Convert.ToDecimal(line[6], CultureInfo.InvariantCulture));
                            break;
                        default:
                            throw new UnknownPageRotationException(Resources.InDocumentMessage + " " + _CurrentPDFFileName + Resources.RotationMessage + " " + orientation.ToString() + Resources.DiscoveredMessage + "\r\n" + Resources.RotationNotAllowedMessage + "\r\n" + Resources.CallIxnoviaMessage);
                    }

                    var fontName = line[9];
                    var fontSize = Convert.ToDecimal(line[10], CultureInfo.InvariantCulture);
                    var textMode = line[11];
                    var textSize = Convert.ToDecimal(line[12], CultureInfo.InvariantCulture);
                    pDFPage.AddItem(text, num, x, width, height, lineTopTolerance, fontName, fontSize, textMode, textSize);
                    pDFPage.SetHasText = true;
                    HasText = true;
                }
            }

            return pDFPage;
        }


        // Converts a pdf file and saves it as a tabbed text file under the given csv file path
        private void ConvertPdfToCsv(string pdfFilePath, string csvFilePath)
        {
            int exitCode = 0;
            bool exited = false;

            // Prepare the process to run
            var pdfConverterFilePath = Path.Combine(Path.GetDirectoryName(typeof(PDF).Assembly.Location), "PdfConverter", "PdfConverter.exe");
            var start = new ProcessStartInfo
            {
                FileName = pdfConverterFilePath,
                Arguments = "\"" + pdfFilePath + "\" \"" + csvFilePath + "\"" + (string.IsNullOrEmpty(_Password) ? "" : " \"" + _Password + "\""),
                CreateNoWindow = true,
                WindowStyle = ProcessWindowStyle.Hidden
            };

            // Run the external process & wait for it to finish
            using (Process proc = Process.Start(start))
            {
                exited = proc.WaitForExit(30000);
                exitCode = exited ? proc.ExitCode : 0;
            }

            if (!exited || exitCode != 0)
            {
                if (!exited)
                {
                    throw new TimeoutException("Timeout beim Einlesen des PDF-Dokuments " + pdfFilePath);
                }
                else if (exitCode > 0)
                {
                    throw new Exception(String.Format("Fehler beim Einlesen des PDF-Dokuments {0}: Exitcode={1}", pdfFilePath, exitCode));
                }
            }
        }

        /// <summary>
        /// Tabelle aus einem PDF-Dokument auslesen
        /// </summary>
        public Table GetTable(TableDescription tableDescription)
        {
            var tableExtractor = new TableExtractor();
            return tableExtractor.GetTable(this, tableDescription, -1, -1);
        }

        /// <summary>
        /// Tabelle aus einem PDF-Dokument auslesen
        /// </summary>
        /// <param name="pageIndexFrom">Seitenindex, bei dem die Suche nach Tabellenelementen beginnt</param>
        /// <param name="pageIndexTo">Seitenindex, bei dem die Suche nach Tabellenelementen endet</param>
        public Table GetTable(TableDescription tableDescription, int pageIndexFrom, int pageIndexTo)
        {
            var tableExtractor = new TableExtractor();
            return tableExtractor.GetTable(this, tableDescription, pageIndexFrom, pageIndexTo);
        }



        /// <summary>
        /// Das erste PDFLineItem auf dem gesamten Dokument suchen, das mit dem angegeben Wort beginnt
        /// </summary>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public PDFLineItem SearchFirstWordItem(string firstWord, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            return _ItemSearchCore.SearchFirstWordItem(firstWord, searchSmooth, -1, -1, searchDirection);
        }


        /// <summary>
        /// Liste mit PDFLineItems auf dem gesamten Dokument suchen, die mit dem angegeben String beginnen
        /// </summary>
        /// <param name="containingString">Der String, den das PDFLineItem enthalten soll</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> SearchContainingItems(string containingString, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            return _ItemSearchCore.SearchContainingItems(containingString, searchSmooth, -1, -1, searchDirection);
        }




        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// und im Umkreis von zwei Zeilen davon liegt
        /// </summary>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, -1, -1, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// und im Umkreis von zwei Zeilen davon liegt
        /// </summary>
        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, -1, -1, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <param name="searchOptions">Art der Suchoption</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchLineBelowFirstWord">Zeilenanzahl, in der die PDFLineItems unterhalb des Wortes liegen müssen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, bool searchSmooth, int searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, searchOptions, searchSmooth, -1, searchLineBelowFirstWord, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// und im Umkreis von zwei Zeilen davon liegt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, -1, -1, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// und im Umkreis von zwei Zeilen davon liegt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, -1, -1, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächsten PDFLineItems unterhalb des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="searchOptions">Art der Suchoption</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchLineBelowFirstWord">Gibt an, in welcher Zeilenanzahl die PDFLineItems unterhalb des Wortes liegen müssen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, bool searchSmooth, int searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, searchOptions, searchSmooth, -1, searchLineBelowFirstWord, searchDirection);
        }




        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1m, 0.1m, true, -1, -1, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1m, 0.1m, true, -1, -1, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <param name="lowerTolerance">PDFLineItems werden erst ab diesem Toleranzwert geprüft</param>
        /// <param name="upperTolerance">Alle PDFLineItems unterhalb dieses Toleranzwertes werden geprüft</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, lowerTolerance, upperTolerance, searchSmooth, -1, -1, searchDirection);
        }
        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1m, 0.1m, true, -1, -1, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1m, 0.1m, true, -1, -1, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächsten PDFLineItems rechts des Wortes finden, das mit dem angegebenen Wort beginnt
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="lowerTolerance">PDFLineItems werden erst ab diesem Toleranzwert geprüft</param>
        /// <param name="upperTolerance">Alle PDFLineItems unterhalb dieses Toleranzwertes werden geprüft</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, lowerTolerance, upperTolerance, searchSmooth, -1, -1, searchDirection);
        }



        /// <summary>
        /// Freigabe der Ressourcen
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_DisposedValue && disposing && Pages != null && Pages.Count > 0)
            {
                foreach (var page in Pages)
                {
                    page.Dispose();
                }

                Pages.Clear();
                Pages = null;
            }

            _DisposedValue = true;
        }

        /// <summary>
        /// Freigabe der Ressourcen
        /// </summary>
        public void Dispose()
        {
            Dispose(disposing: true);
            GC.SuppressFinalize(this);
        }
    }
}
