/*
 * Groups the text fragments of one page into lines and answers position and text queries over
 * them. While the page is read, AddItem records each word in WordItems. It then attaches the word
 * to an existing PDFLine whose Top lies within the given tolerance, or to a new line, after which
 * Lines is re-sorted by Top and every line's Index is renumbered. The bound and lookup methods
 * walk Lines in that Top order. Word searches go to an ItemSearchCore built from the owning PDF,
 * which receives this page's number minus one.
 */
using Ixnovia.Formats.PDF.Reader.Properties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ixnovia.Formats.PDF.Reader
{
    public class PDFPage : IDisposable
    {
        private readonly int _PageNo;
        private readonly PDFLineComparer _PDFLineComparer;
        private readonly PDF _CurrentPDF;
        /// <summary>
        /// Shared by all search wrappers below; it is built once per page from the owning PDF, so
        /// the page number passed with each call selects the page.
        /// </summary>
        private readonly ItemSearchCore _ItemSearchCore;

        /// <summary>
        /// Lines and WordItems start empty and are filled by AddItem.
        /// </summary>
        protected internal PDFPage(int pageNo, PDF currentPDF)
        {
            _PageNo = pageNo;
            _CurrentPDF = currentPDF;
            Lines = new List<PDFLine>();
            _PDFLineComparer = new PDFLineComparer();
            _ItemSearchCore = new ItemSearchCore(_CurrentPDF);
            WordItems = new();
        }

        public PDF PDF { get { return _CurrentPDF; } }

        public int PageNo { get { return _PageNo; } }

        public List<PDFLine> Lines { get; private set; }

        /// <summary>
        /// Write-only internal route to HasText, whose own setter is private.
        /// </summary>
        protected internal bool SetHasText { set { HasText = value; } }

        public bool HasText { get; private set; }

        public int Rotation { get; set; }

        /// <summary>
        /// Every word passed to AddItem, in arrival order, kept apart from the line grouping and
        /// not cleared by Dispose.
        /// </summary>
        public List<PDFWordItem> WordItems { get; }

        /// <summary>
        /// Returns the line the fragment was placed on, either a line already on the page or a
        /// newly created one.
        /// </summary>
        protected internal PDFLine AddItem(string text, decimal top, decimal left, decimal width, decimal height, decimal lineTopTolerance, string fontName, decimal fontSize, string textMode, decimal textSize)
        {
            PDFLine? line = null;
            var wordItem = new PDFWordItem(text, top, left, width, height);
            WordItems.Add(wordItem);
            // The window is symmetric around the fragment's top: top 100 with tolerance 5 matches
            // any line whose Top lies in 95..105.
            decimal lineTopUpperBound = top - lineTopTolerance;
            decimal lineTopLowerBound = top + lineTopTolerance;
            var existingLine = (from currentPDFLine in Lines
                                where currentPDFLine.Top >= lineTopUpperBound & currentPDFLine.Top <= lineTopLowerBound
                                select currentPDFLine).ToList();
            if (existingLine != null & existingLine.Count > 0)
            {
                PDFLine? lineWithHighestFontSize = null;
                // The loop keeps overwriting the variable, so it ends on the last match in Lines
                // order. Because Lines is re-sorted by Top whenever a line is added, that is the
                // matching line with the greatest Top.
                for (var I = 0; I <= existingLine.Count - 1; I++)
                {
                    lineWithHighestFontSize = existingLine[I];
                }

                if (lineWithHighestFontSize != null)
                {
                    line = lineWithHighestFontSize;
                }
            }

            // A new line takes this fragment's top as its Top, so later fragments are matched
            // against that first value, not against an average of the line.
            if (line == null)
            {
                line = new PDFLine(this, top);
                Lines.Add(line);
                // Sorting and then renumbering keeps each line's Index equal to its position in
                // Lines. Without SetIndex the indexes would go stale once a new line lands between
                // existing ones.
                Lines.Sort(new PDFLineComparer());
                SetIndex();
            }

            // Only horizontal position and size are passed on; the vertical position of the line
            // is its own Top.
            line.AddItem(text, left, width, height, fontName, fontSize, textMode, textSize);
            return line;
        }

        /// <summary>
        /// Orders lines by Top, then lets each line order its own items. List.Sort is not stable,
        /// so lines with equal Top may swap places.
        /// </summary>
        protected internal void Sort()
        {
            Lines.Sort(new PDFLineComparer());
            foreach (PDFLine line in Lines)
            {
                line.Sort();
            }
        }

        /// <summary>
        /// Line texts are appended with no separator between lines; an empty or disposed page gives
        /// "".
        /// </summary>
        public string AllLinesTextToString()
        {
            var result = "";
            if (this.Lines != null && this.Lines.Count > 0)
            {
                foreach (PDFLine eachLine in this.Lines)
                {
                    result += $"{eachLine.AllItemsTextToString()}";
                }
            }
            return result;
        }

        /// <summary>
        /// Flattens the items of every line into one list, in the current line order.
        /// </summary>
        public List<PDFLineItem> AllItems()
        {
            var result = new List<PDFLineItem>();
            if (this.Lines != null && this.Lines.Count > 0)
            {
                foreach (PDFLine eachLine in this.Lines)
                {
                    if (eachLine.Items != null && eachLine.Items.Count > 0)
                    {
                        result.AddRange(eachLine.Items);
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Sets each line's Index to its position in Lines, from 0.
        /// </summary>
        internal void SetIndex()
        {
            if (this.Lines != null && this.Lines.Count > 0)
            {
                for (var I = 0; I <= this.Lines.Count - 1; I++)
                {
                    this.Lines[I].Index = I;
                }
            }
        }

        /// <summary>
        /// Takes the smallest item UpperBound of the first line that has items. This depends on
        /// Lines being sorted by Top. It returns -1 when no line has items.
        /// </summary>
        public decimal UpperBound()
        {
            var result = decimal.MinusOne;
            if (this.Lines != null && this.Lines.Count > 0)
            {
                for (var I = 0; I <= this.Lines.Count - 1; I++)
                {
                    if (this.Lines[I].Items != null && this.Lines[I].Items.Count > 0)
                    {
                        result = this.Lines[I].Items.Select(CurrentLineItem => CurrentLineItem.UpperBound).Min();
                        break;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Mirror of UpperBound: scans from the last line backwards and takes the largest item
        /// LowerBound of the first line found with items, or -1 if none.
        /// </summary>
        public decimal LowerBound()
        {
            var result = decimal.MinusOne;
            if (this.Lines != null && this.Lines.Count > 0)
            {
                for (var I = this.Lines.Count - 1; I >= 0; I += -1)
                {
                    if (this.Lines[I].Items != null && this.Lines[I].Items.Count > 0)
                    {
                        result = this.Lines[I].Items.Select(CurrentLineItem => CurrentLineItem.LowerBound).Max();
                        break;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Returns null for a null argument or when no item is found.
        /// </summary>
        public PDFLineItem GetItemBelow(PDFLineItem pDFLineItem)
        {
            PDFLineItem? result = null;
            if (pDFLineItem != null)
            {
                // Only lines strictly below the item's Top count, nearest first, so the item's own
                // line is never searched.
                var filteredRows = this.Lines.Where(currentLine => currentLine.Top > pDFLineItem.Top).OrderBy(currentLine => currentLine.Top);
                if (filteredRows != null && filteredRows.Count() > 0)
                {
                    // Items count as aligned when their Left is within 0.1 of the given item's
                    // Left: Left 50 accepts 49.9 to 50.1. The first line in Top order with such an
                    // item wins.
                    decimal leftLowerBound = pDFLineItem.Left - new decimal(0.1);
                    decimal leftUpperBound = pDFLineItem.Left + new decimal(0.1);
                    foreach (PDFLine eachFilteredRow in filteredRows)
                    {
                        var firstFilteredItem = eachFilteredRow.Items.Where(currentLineItem => currentLineItem.Left >= leftLowerBound & currentLineItem.Left <= leftUpperBound).OrderBy(currentLineItem => currentLineItem.Left);
                        if (firstFilteredItem != null && firstFilteredItem.Count() > 0)
                        {
                            result = firstFilteredItem.First();
                            break;
                        }
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Zero bounds mean no limit; see the defaults in the overload below.
        /// </summary>
        public List<PDFLineItem> GetItems(string text)
        {
            return GetItems(text, 0M, 0M, 0M, 0M);
        }

        public List<PDFLineItem> GetItems(string text, decimal upperBound, decimal lowerBound, decimal leftBound, decimal rightBound)
        {
            var result = new List<PDFLineItem>();
            List<PDFLine>? filteredLines = null;
            string itemText = "";
            bool working = true;
            // A zero lower or right bound is replaced by a very large value, so it no longer
            // filters. A zero upper or left bound already admits every non-negative coordinate.
            if (lowerBound == 0M)
            {
                lowerBound = new decimal(999999999);
            }
            if (rightBound == 0M)
            {
                rightBound = new decimal(999999999);
            }
            if (this.Lines == null || this.Lines.Count <= 0)
            {
                working = false;
            }
            // Matching ignores case and spaces. The text must not be null, since ToLower is called
            // on it even when the page has no lines.
            text = text.ToLower().Replace(" ", "");
            if (text.Length == 0)
            {
                working = false;
            }
            if (working)
            {
                // A line qualifies only when it lies fully inside the vertical band; lines are
                // then tried from top to bottom.
                filteredLines = this.Lines.Where(currentPDFLine => currentPDFLine.UpperBound >= upperBound & currentPDFLine.LowerBound <= lowerBound).OrderBy(currentPDFLine => currentPDFLine.Top).ToList();
                if (filteredLines == null || filteredLines.Count <= 0)
                {
                    working = false;
                }
            }
            if (working)
            {
                foreach (PDFLine eachFilteredLine in filteredLines)
                {
                    // Only items lying fully between leftBound and rightBound take part, read from
                    // left to right.
                    var filteredItems = eachFilteredLine.Items.Where(currentItem => currentItem.LeftBound >= leftBound & currentItem.RightBound <= rightBound).OrderBy(currentItem => currentItem.LeftBound).ToList();
                    if (filteredItems != null && filteredItems.Count > 0)
                    {
                        itemText = "";
                        foreach (PDFLineItem eachFilteredItem in filteredItems)
                        {
                            itemText = itemText + eachFilteredItem.Text.ToLower().Replace(" ", "");
                        }
                        // The joined items must equal the search text exactly, not just contain
                        // it. For "Total Sum", a line with items "Total" and "Sum" matches, but
                        // "Total Sum 5" does not. The items of the first matching line are
                        // returned.
                        if (text == itemText)
                        {
                            result = filteredItems;
                            break;
                        }
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Returns the lines lying fully inside the vertical band, or an empty list. Unlike
        /// GetItems, zero bounds are used as given.
        /// </summary>
        public List<PDFLine> GetLines(decimal upperBound, decimal lowerBound)
        {
            var result = new List<PDFLine>();
            if (this.Lines != null && this.Lines.Count > 0)
            {
                result = (from currentLine in this.Lines
                          where currentLine.UpperBound >= upperBound & currentLine.LowerBound <= lowerBound
                          select currentLine).ToList();
            }
            return result;
        }

        public List<PDFLine> GetLines(decimal upperBound, decimal lowerBound, decimal leftBound, decimal rightBound)
        {
            var filteredLines = GetLines(upperBound, lowerBound);
            if (!filteredLines.Any())
            {
                return filteredLines;
            }
            else
            {
                var outputLines = new List<PDFLine>();
                foreach (var currentFilteredLine in filteredLines)
                {
                    // Only the item's Left is tested, so an item that starts inside the range may
                    // extend past rightBound.
                    var filteredItemsFromCurrentLine = currentFilteredLine.Items.Where(item => item.Left >= leftBound && item.Left <= rightBound).ToList();
                    if (filteredItemsFromCurrentLine.Any())
                    {
                        // Builds detached copies holding only the filtered items. They point to
                        // this page but are not added to Lines, so the page stays unchanged.
                        var newLine = new PDFLine(currentFilteredLine.PDFPage, currentFilteredLine.Top);
                        foreach (var filteredItem in filteredItemsFromCurrentLine)
                        {
                            newLine.AddItem(filteredItem.Text, filteredItem.Left, filteredItem.Width, filteredItem.Height, filteredItem.FontName, filteredItem.FontSize, filteredItem.TextMode, filteredItem.TextSize);
                        }
                        outputLines.Add(newLine);
                    }
                }
                return outputLines;
            }
        }

        public PDFLineItem? SearchFirstWordItem(string firstWord, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            // PageNo minus one is passed as the page argument, so page number 1 is searched as 0.
            return _ItemSearchCore.SearchFirstWordItem(firstWord, searchSmooth, this.PageNo - 1, -1, searchDirection);
        }

        public List<PDFLineItem> SearchContainingItems(string containingString, bool searchSmooth = false, PDFReader.SearchDirection searchDirection = PDFReader.SearchDirection.Forward)
        {
            return _ItemSearchCore.SearchContainingItems(containingString, searchSmooth, this.PageNo - 1, -1, searchDirection);
        }

        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            // The shorthand overloads use StartsInRange with searchSmooth true, and pass -1 where
            // the full overload passes searchLineBelowFirstWord.
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, this.PageNo - 1, -1, searchDirection);
        }

        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, this.PageNo - 1, -1, PDFReader.SearchDirection.Forward);
        }

        public List<PDFLineItem> GetNextPDFLineItemsBelow(string firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, bool searchSmooth, int searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow(firstWord, searchOptions, searchSmooth, this.PageNo - 1, searchLineBelowFirstWord, searchDirection);
        }

        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, this.PageNo - 1, -1, searchDirection);
        }

        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange, true, this.PageNo - 1, -1, PDFReader.SearchDirection.Forward);
        }

        public List<T> GetNextPDFLineItemsBelow<T>(string firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, bool searchSmooth, int searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsBelow<T>(firstWord, searchOptions, searchSmooth, this.PageNo - 1, searchLineBelowFirstWord, searchDirection);
        }

        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            // The shorthand overloads use 0.1 for both tolerances and searchSmooth true.
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1M, 0.1M, true, this.PageNo - 1, -1, searchDirection);
        }

        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, 0.1M, 0.1M, true, this.PageNo - 1, -1, PDFReader.SearchDirection.Forward);
        }

        public List<PDFLineItem> GetNextPDFLineItemsRight(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight(firstWord, lowerTolerance, upperTolerance, searchSmooth, this.PageNo - 1, -1, searchDirection);
        }

        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1M, 0.1M, true, this.PageNo - 1, -1, searchDirection);
        }

        public List<T> GetNextPDFLineItemsRight<T>(string firstWord)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, 0.1M, 0.1M, true, this.PageNo - 1, -1, PDFReader.SearchDirection.Forward);
        }

        public List<T> GetNextPDFLineItemsRight<T>(string firstWord, decimal lowerTolerance, decimal upperTolerance, bool searchSmooth, PDFReader.SearchDirection searchDirection)
        {
            return _ItemSearchCore.GetNextPDFLineItemsRight<T>(firstWord, lowerTolerance, upperTolerance, searchSmooth, this.PageNo - 1, -1, searchDirection);
        }

        #region  IDisposable Support 
        private bool _DisposedValue;

        /// <summary>
        /// Clears and nulls Lines once; later calls do nothing. Afterwards the members that check
        /// Lines for null return their empty result, such as "" or -1.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_DisposedValue)
            {
                if (this.Lines != null)
                {
                    if (this.Lines.Count > 0)
                    {
                        this.Lines.Clear();
                    }
                    this.Lines = null;
                }
            }
            _DisposedValue = true;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);

        }
        #endregion // IDisposable Support

        /// <summary>
        /// Orders lines by ascending Top; lines with equal Top compare as 0.
        /// </summary>
        private class PDFLineComparer : Comparer<PDFLine>
        {
            public override int Compare(PDFLine x, PDFLine y)
            {
                var result = 0;
                if (x.Top > y.Top) result = 1;
                if (x.Top < y.Top) result = -1;
                return result;
            }
        }
    }
}
