using System;

namespace Ixnovia.Formats.PDF.Reader
{
    /// <summary>
    /// Element einer PDF-Zeile
    /// </summary>
    public class PDFLineItem
    {
        private decimal _Width;

        /// <summary>
        /// PDFLine zu der das PDFLineItem gehört
        /// </summary>
        public PDFLine PDFLine { get; }


        /// <summary>
        /// Seitenabstand in mm von oben
        /// </summary>
        public decimal Top { get; }


        /// <summary>
        /// Seitenabstand in mm von links
        /// </summary>
        public decimal Left { get; }


        /// <summary>
        /// Höhe des Textes
        /// </summary>
        public decimal Height { get; }


        /// <summary>
        /// Breite des Textes
        /// </summary>
        public decimal Width
        {
            get => _Width;
            set
            {
                _Width = value;
                RightBound = Left + Width;
            }
        }


        /// <summary>
        /// Index des Items in Pdf-Zeile
        /// </summary>
        public int Index { get; set; }


        /// <summary>
        /// Textinhalt
        /// </summary>
        public string Text { get; set; }


        /// <summary>
        /// Name der Schriftart
        /// </summary>
        public string FontName { get; }


        public decimal FontSize { get; }


        public string TextMode { get; }


        public decimal TextSize { get; }


        public decimal UpperBound { get; }


        public decimal LowerBound { get; }


        public decimal LeftBound { get; }


        public decimal RightBound { get; private set; }


        /// <summary>
        /// Instanzierung einer PDFLineItem-Klasse
        /// </summary>
        /// <param name="pDFLine">Zeile, in der sich das PDFLineItem befindet</param>
        /// <param name="text">Text</param>
        /// <param name="left">Position des Textes von links</param>
        /// <param name="width">Breite des Textes</param>
        /// <param name="height">Höhe des Textes</param>
        /// <param name="fontName">Name der Schriftart</param>
        /// <param name="fontSize">Größe der Schriftart</param>
        protected internal PDFLineItem(PDFLine pDFLine, string text, decimal left, decimal width, decimal height, string fontName, decimal fontSize, string textMode, decimal textSize)
        {
            PDFLine = pDFLine;
            Top = pDFLine.Top;
            Left = left;
            Height = height;
            Width = width;
            Text = text;
            TextMode = textMode;
            TextSize = textSize;
            FontName = fontName;
            FontSize = fontSize;

            UpperBound = Top;
            LowerBound = Top + height;
            LeftBound = left;
            RightBound = left + width;
        }


        /// <summary>
        /// Gibt den Text des PDFLineItems als unformatierten Text zurück
        /// </summary>
        public override string ToString()
        {
            return Text;
        }
    }
}
