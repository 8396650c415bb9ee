using System.Collections.Generic;
using System;

namespace Ixnovia.Formats.PDF.Reader
{
    /// <summary>
    /// Implements a PDFReader
    /// </summary>
    public class PDFReader : IDisposable
    {
        /// <summary>
        /// The PDFs
        /// </summary>
        public List<PDF>? PDFs { get; private set; }

        /// <summary>
        /// The LineTopTolerance
        /// </summary>
        public decimal LineTopTolerance;

        /// <summary>
        /// The ExcludedTextItems
        /// </summary>
        public List<string>? ExcludedTextItems;

        /// <summary>
        /// All search direction possibilities
        /// </summary>
        public enum SearchDirection
        {
            /// <summary>
            /// Search direction is forward
            /// </summary>
            Forward,
            /// <summary>
            /// Search direction is back ward
            /// </summary>
            BackWard,
            /// <summary>
            /// Forward under the names the parsers use
            /// </summary>
            Down = Forward, Right = Forward, ToRight = Forward, Forwards = Forward, ZUERST_NACH_UNTEN = Forward, SearchDirectionMiddle = Forward,
            /// <summary>
            /// Back ward under the names the parsers use
            /// </summary>
            BottomUp = BackWard, Up = BackWard, Backwards = BackWard
        }

        /// <summary>
        /// The GetNextPDFLineItemsBelowSearchOption
        /// </summary>
        public enum GetNextPDFLineItemsBelowSearchOption
        {
            /// <summary>
            /// The FullOverlay
            /// </summary>
            FullOverlay,
            /// <summary>
            /// The StartsInRange
            /// </summary>
            StartsInRange,
            /// <summary>
            /// The EndsInRange
            /// </summary>
            EndsInRange,
            /// <summary>
            /// The item lies completely within the range of the word
            /// </summary>
            InRange,
            /// <summary>
            /// All items of the lines below, wherever they lie
            /// </summary>
            UseAll,
            /// <summary>
            /// The EndsInRange under the name the parsers use
            /// </summary>
            StringEnds = EndsInRange
        }

        /// <summary>
        /// Implements a PDFReader
        /// </summary>
        public PDFReader()
        {
            PDFs = new List<PDF>();
            LineTopTolerance = 5M;
        }

        /// <summary>
        /// Read PDF
        /// </summary>
        /// <param name="pDFFileName"></param>
        /// <param name="password"></param>
        public PDF AddPDF(string pDFFileName, string password)
        {
            var result = new PDF();
            result.Read(pDFFileName, LineTopTolerance, ExcludedTextItems, password);
            PDFs.Add(result);
            return result;
        }

        #region  IDisposable Support 
        private bool _DisposedValue;

        protected virtual void Dispose(bool disposing)
        {
            if (!_DisposedValue)
            {
                if (this.PDFs != null && this.PDFs.Count > 0)
                {
                    foreach (PDF xPDF in this.PDFs)
                        xPDF.Dispose();
                }
                this.PDFs.Clear();
                this.PDFs = null;
            }
            _DisposedValue = true;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);

        }
        #endregion // IDisposable Support
    }
}
