using System;
using System.Collections.Generic;

namespace Ixnovia.Formats.PDF.Reader
{
    /// <summary>
    /// Zeile eines PDF-Dokuments
    /// </summary>
    public class PDFLine
    {
        decimal _Height;

        private ItemSearchCore _ItemSearchCore;
        private class PDFLineItemComparer_LeftToRight : IComparer<PDFLineItem>
        {
            public int Compare(PDFLineItem x, PDFLineItem y)
            {
                var result = 0;
                if (x.Left > y.Left)
                {
                    result = 1;
                }
                else if (x.Left < y.Left)
                {
                    result = -1;
                }
                return result;
            }
        }

        private class PDFLineItemComparer_RightToLeft : IComparer<PDFLineItem>
        {
            public int Compare(PDFLineItem x, PDFLineItem y)
            {
                var result = 0;
                if (x.Left < y.Left)
                {
                    result = 1;
                }
                else if (x.Left > y.Left)
                {
                    result = -1;
                }
                return result;
            }
        }

        /// <summary>
        /// PDFPage-Klasse, zu der die Zeile gehört
        /// </summary>
        public PDFPage PDFPage { get; }


        /// <summary>
        /// Seitenabstand in mm von oben
        /// </summary>
        public decimal Top { get; }


        /// <summary>
        /// PDFLineItems der Zeile
        /// </summary>
        public List<PDFLineItem> Items { get; }


        /// <summary>
        /// Ordnungszahl der Zeile
        /// </summary>
        public int Index { get; set; }


        /// <summary>
        /// Top
        /// </summary>
        public decimal UpperBound { get; }


        /// <summary>
        /// Top + Height
        /// </summary>
        public decimal LowerBound { get; private set; }


        /// <summary>
        /// Initialisierung der PDF-Zeile
        /// </summary>
        /// <param name="pDFPage">PDF-Seite der Zeile</param>
        /// <param name="top">der Abstand des Textes von der Oberkante des Seitenformats</param>
        protected internal PDFLine(PDFPage pDFPage, decimal top)
        {
            PDFPage = pDFPage;
            Top = top;
            UpperBound = top;
            Items = new List<PDFLineItem>();
            _ItemSearchCore = new ItemSearchCore(PDFPage.PDF);
        }


        /// <summary>
        /// Hinzufügen eines Wortes in diese PDF-Zeile
        /// </summary>
        /// <param name="left">Position des Textes von der Seitenmitte</param>
        /// <param name="width">Breite des Textes</param>
        /// <param name="height">Höhe des Textes</param>
        /// <param name="fontName">Name der Schriftart</param>
        /// <param name="fontSize">Größe der Schriftart</param>
        protected internal void AddItem(string text, decimal left, decimal width, decimal height, string fontName, decimal fontSize, string textMode, decimal textSize)
        {
            var line = new PDFLineItem(this, text, left, width, height, fontName, fontSize, textMode, textSize);
            Items.Add(line);

            Sort();

            if (height > _Height)
            {
                _Height = height;
                LowerBound = UpperBound + height;
            }
        }


        /// <summary>
        /// Elemente einer Zeile horizontal sortieren
        /// </summary>
        public void Sort()
        {
            Items.Sort(new PDFLineItemComparer_LeftToRight());
            SetIndex();
        }

        /// <summary>
        /// String der Zeile
        /// </summary>
        public override string ToString()
        {
            var result = "";
            if (Items?.Count > 0)
            {
                result = Items[0].Text;
                for (var i = 1; i <= Items.Count - 1; i++)
                {
                    result += " " + Items[i].Text;
                }
            }

            return result;
        }

        /// <summary>
        /// String der Zeile, unformatiert im Ursrpungs-Charset (ohne zwischenzeitliche Formatierung in Unicode oder einem anderen Zielcharset)
        /// </summary>
        /// <returns>Unformatierter Rohsttring</returns>
        public string AllItemsTextToString()
        {
            var result = "";
            if (Items?.Count > 0)
            {
                foreach (var item in Items)
                {
                    result += item.Text;
                }
            }

            return result;
        }



        /// <summary>
        /// Ordnungszahl setzen
        /// </summary>
        internal void SetIndex()
        {
            if (Items?.Count > 0)
            {
                for (var i = 0; i <= Items.Count - 1; i++)
                {
                    Items[i].Index = i;
                }
            }
        }


        /// <summary>
        /// Das erste PDFLineItem auf der aktuellen Seite ab der aktuellen Zeile suchen, das mit dem angegben Wort beginnt
        /// </summary>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public PDFLineItem SearchFirstWordItem(string firstWord, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            return _ItemSearchCore.SearchFirstWordItem(firstWord, searchSmooth, this.PDFPage.PageNo - 1, this.Index, searchDirection);
        }


        /// <summary>
        /// Liste mit PDFLineItems auf der aktuellen Seite ab der aktuellen Zeile suchen, die mit dem angegeben String beginnen
        /// </summary>
        /// <param name="containingString">Der String, den das PDFLineItem enthalten soll</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> SearchContainingItems(string containingString, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            return _ItemSearchCore.SearchContainingItems(containingString, searchSmooth, this.PDFPage.PageNo - 1, this.Index, searchDirection);
        }




        /// <summary>
        /// Die nächsten PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1m, 0.1m, true, this.PDFPage.PageNo - 1, Index, searchDirection);
        }


        /// <summary>
        /// Die nächsten PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1m, 0.1m, true, this.PDFPage.PageNo - 1, Index, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächste PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        /// <param name="lowerTolerance">PDFLineItems werden erst ab diesem Toleranzwert geprüft</param>
        /// <param name="upperTolerance">Alle PDFLineItems unterhalb dieses Toleranzwertes werden geprüft</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, lowerTolerance, upperTolerance, searchSmooth, this.PDFPage.PageNo - 1, this.Index, searchDirection);
        }


        /// <summary>
        /// Die nächst PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1m, 0.1m, true, this.PDFPage.PageNo - 1, Index, searchDirection);
        }


        /// <summary>
        /// Die nächst PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1m, 0.1m, true, this.PDFPage.PageNo - 1, Index, PDFReader.SearchDirection.Forward);
        }


        /// <summary>
        /// Die nächste PDFLineItems rechts in der aktuellen oder unteren Zeile finden
        /// </summary>
        /// <typeparam name="T">Boolean, Byte, DateTime, Decimal, Double, Integer, String</typeparam>
        /// <param name="lowerTolerance">PDFLineItems werden erst ab diesem Toleranzwert geprüft</param>
        /// <param name="upperTolerance">Alle PDFLineItems unterhalb dieses Toleranzwertes werden geprüft</param>
        /// <param name="searchSmooth">Gibt an, ob die Wörter in den PDFLineItems angrenzender Zeilen betrachtet werden, dabei wird der vertikale Versatz der Zeilen mit einbezogen</param>
        /// <param name="searchDirection">Suchrichtung im Dokument</param>
        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, lowerTolerance, upperTolerance, searchSmooth, this.PDFPage.PageNo - 1, Index, searchDirection);
        }
    }
}
