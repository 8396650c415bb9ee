/*
 * Finds words on the pages of a parsed PDF and returns the text items around them, optionally
 * converted to a requested type. SearchFirstWordItem finds the anchor: it walks pages forward or
 * backward and returns the first matching item, or the last one on that page when searching
 * backward. The two GetNext methods then filter that anchor's page by coordinates relative to the
 * anchor. GetTypedItems turns item text into values and silently drops items that fail to convert.
 * SearchContainingItems instead gathers every substring match on the chosen pages. All searches
 * read the one PDF given to the constructor, and a page or line argument of -1 means "all".
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ixnovia.Formats.PDF.Reader
{
    public class PDFIsEmptyException : Exception
    {
        /// <summary>
        /// The constructor is internal, so only code inside this assembly can raise this exception.
        /// </summary>
        internal PDFIsEmptyException() : base() { }
    }

    public class PDFException : ApplicationException
    {
        /// <summary>
        /// Unlike the other exception types here, this constructor is public, so code outside the
        /// assembly can raise it too.
        /// </summary>
        public PDFException(string Message) : base(Message) { }
    }

    public class PDFWordNotFoundException : ApplicationException
    {
        internal PDFWordNotFoundException(string Message) : base(Message) {}
    }

    public class UntestedPageRotationException : ApplicationException
    {
        internal UntestedPageRotationException(string message) : base(message) { }
    }
    public class UnknownPageRotationException : ApplicationException
    {
        internal UnknownPageRotationException(string message) : base(message) { }
    }

    public class CreatePDFFailedException : ApplicationException
    {
        internal CreatePDFFailedException(string message) : base(message) { }
    }


    public class ItemSearchCore
    {
        /// <summary>
        /// Set once by the constructor; every search reads its Pages list, so results follow
        /// whatever pages the PDF holds at call time.
        /// </summary>
        private PDF _CurrentPDF;

        internal ItemSearchCore(PDF pDF)
        {
            _CurrentPDF = pDF;
        }


        #region Search PDFLineItems - knjiga brojeva 4 *****
        /// <summary>
        /// A null result from the untyped overload becomes an empty list, because GetTypedItems
        /// accepts null.
        /// </summary>
        internal List<T> GetNextPDFLineItemsRight<T>(String firstWord, Decimal lowerTolerance, Decimal upperTolerance, Boolean searchSmooth, Int32 searchInPage, Int32 searchInLine, PDFReader.SearchDirection searchDirection)
        {
            List<PDFLineItem> pDFLineItems = GetNextPDFLineItemsRight(firstWord, lowerTolerance, upperTolerance, searchSmooth, searchInPage, searchInLine, searchDirection);

            return GetTypedItems<T>(pDFLineItems);
        }
        /// <summary>
        /// Returns items on the anchor's page that end further right than the anchor and whose
        /// lower bound lies in a tolerance band around the anchor's. Returns null rather than an
        /// empty list when nothing matches.
        /// </summary>
        internal List<PDFLineItem> GetNextPDFLineItemsRight(String firstWord, Decimal lowerTolerance, Decimal upperTolerance, Boolean searchSmooth, Int32 searchInPage, Int32 searchInLine, PDFReader.SearchDirection searchDirection)
        {
            List<PDFLineItem> nextItems = null;

            if (_CurrentPDF.Pages == null || _CurrentPDF.Pages.Count == 0)
            {
                throw new PDFException(Properties.Resources.DocumentEmptyMessage);
            }

            if (firstWord.Trim().Length == 0)
            {
                throw new ArgumentException(Properties.Resources.FirstWordMissingMessage);
            }
            // Blanks inside the word are rejected because the anchor is matched against a single
            // item's text; leading and trailing blanks are allowed.
            if (firstWord.Trim().Contains(" "))
            {
                throw new ArgumentException(Properties.Resources.FirstWordWithBlankMessage);
            }

            // The anchor search uses the same line restriction, so when searchInLine is given, the
            // anchor must lie on that line.
            PDFLineItem currentPDFItem = SearchFirstWordItem(firstWord, searchSmooth, searchInPage, searchInLine, searchDirection);

            if (currentPDFItem == null)
            {
                throw new PDFWordNotFoundException(firstWord + " " + Properties.Resources.NotFoundMessage);
            }

            #region Search range
            // The range comes from the page where the anchor was found, not from searchInPage, so
            // with searchInPage -1 it is whichever page matched first.
            PDFPage targetPage = currentPDFItem.PDFLine.PDFPage;

            List<PDFLineItem> searchRange = new List<PDFLineItem>();
            if (searchInLine == -1)
            {
                searchRange = targetPage.AllItems();
            }
            else if (searchInLine > -1)
            {
                searchRange = targetPage.Lines[searchInLine].Items;
            }
            else
            {
                throw new ArgumentException(Properties.Resources.SearchLineTooShortMessage);
            }


            // Math.Abs makes the sign of each tolerance irrelevant. For example, LowerBound 100,
            // lowerTolerance 2 and upperTolerance -3 give the band 98 to 103.
            Decimal rightBoundWithoutTolerance = currentPDFItem.RightBound;
            Decimal lowerBoundFrom = currentPDFItem.LowerBound;
            Decimal lowerBoundTo = currentPDFItem.LowerBound;
            lowerBoundFrom = lowerBoundFrom - Math.Abs(lowerTolerance);
            lowerBoundTo = lowerBoundTo + Math.Abs(upperTolerance);

            // The strict RightBound comparison excludes the anchor itself. It still admits items
            // that overlap the anchor but end further right. Results keep the order of
            // searchRange; nothing is sorted.
            List<PDFLineItem> searchResult = searchRange.Where(pDFItem => pDFItem.RightBound > rightBoundWithoutTolerance && pDFItem.LowerBound >= lowerBoundFrom && pDFItem.LowerBound <= lowerBoundTo).ToList();

            // An empty match is reported as null, so callers of the untyped overload must check
            // for null.
            if (searchResult != null && searchResult.Count > 0)
            {
                nextItems = searchResult;
            }

            #endregion


            return nextItems;
        }
        #endregion

        #region Search PDFLineItems - knjiga brojeva 3 *****
        internal List<T> GetNextPDFLineItemsBelow<T>(String firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, Boolean searchSmooth, Int32 searchInPage, Int32 searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            List<PDFLineItem> pDFLineItems = GetNextPDFLineItemsBelow(firstWord, searchOptions, searchSmooth, searchInPage, searchLineBelowFirstWord, searchDirection);

            return GetTypedItems<T>(pDFLineItems);
        }
        /// <summary>
        /// Returns items on the anchor's page from lines with a higher index than the anchor's
        /// line. Depending on searchOptions, they are filtered against the anchor's horizontal
        /// extent and then sorted by UpperBound.
        /// </summary>
        internal List<PDFLineItem> GetNextPDFLineItemsBelow(String firstWord, PDFReader.GetNextPDFLineItemsBelowSearchOption searchOptions, Boolean searchSmooth, Int32 searchInPage, Int32 searchLineBelowFirstWord, PDFReader.SearchDirection searchDirection)
        {
            List<PDFLineItem> nextItems = null;

            // Widens the anchor's left edge slightly. An item whose left edge lies up to 0.01 left
            // of the anchor's still counts as inside the column.
            Decimal HorizontalDelta = 0.01M;

            if (_CurrentPDF.Pages == null || _CurrentPDF.Pages.Count == 0)
            {
                throw new PDFException(Properties.Resources.DocumentEmptyMessage);
            }

            if (firstWord.Trim().Length == 0)
            {
                throw new ArgumentException(Properties.Resources.FirstWordMissingMessage);
            }

            // Only 0 is rejected, since that would mean the anchor's own line. -1 and any value
            // below it skip the line filter further down and return all qualifying lines.
            if (searchLineBelowFirstWord > -1 & searchLineBelowFirstWord < 1)
            {
                throw new ArgumentException(Properties.Resources.SearchLineBelowFirstWordTooShortMessage);
            }

            // The anchor is always searched over all lines of the selected pages.
            PDFLineItem firstWordItem = SearchFirstWordItem(firstWord, searchSmooth, searchInPage, -1, searchDirection);

            if (firstWordItem == null)
            {
                throw new PDFWordNotFoundException(firstWord + " " + Properties.Resources.NotFoundMessage);
            }


            #region Search range
            List<PDFLineItem> searchRange = firstWordItem.PDFLine.PDFPage.AllItems();

            Decimal leftBoundWithTolerance = firstWordItem.LeftBound - HorizontalDelta;


            List<PDFLineItem> searchResult = null;
            // With the anchor spanning 50 to 80: an item spanning 60 to 90 passes StartsInRange
            // only, 40 to 70 passes EndsInRange only, and 55 to 75 passes all three. An option
            // value not handled here leaves searchResult null, and the method returns null.
            if (searchOptions == PDFReader.GetNextPDFLineItemsBelowSearchOption.InRange)
            {
                searchResult = searchRange.Where(currentPDFItem => currentPDFItem.PDFLine.Index > firstWordItem.PDFLine.Index && currentPDFItem.LeftBound >= leftBoundWithTolerance & currentPDFItem.RightBound <= firstWordItem.RightBound).OrderBy(currentPDFItem => currentPDFItem.UpperBound).ToList();
            }
            if (searchOptions == PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll)
            {
                searchResult = searchRange.Where(currentPDFItem => currentPDFItem.PDFLine.Index > firstWordItem.PDFLine.Index).OrderBy(currentPDFItem => currentPDFItem.UpperBound).ToList();
            }
            if (searchOptions == PDFReader.GetNextPDFLineItemsBelowSearchOption.StartsInRange)
            {
                searchResult = searchRange.Where(currentPDFItem => currentPDFItem.PDFLine.Index > firstWordItem.PDFLine.Index && currentPDFItem.LeftBound >= leftBoundWithTolerance & currentPDFItem.LeftBound <= firstWordItem.RightBound).OrderBy(currentPDFItem => currentPDFItem.UpperBound).ToList();
            }
            if (searchOptions == PDFReader.GetNextPDFLineItemsBelowSearchOption.EndsInRange)
            {
                searchResult = searchRange.Where(currentPDFItem => currentPDFItem.PDFLine.Index > firstWordItem.PDFLine.Index && currentPDFItem.RightBound >= leftBoundWithTolerance & currentPDFItem.RightBound <= firstWordItem.RightBound).OrderBy(currentPDFItem => currentPDFItem.UpperBound).ToList();
            }

            if (searchLineBelowFirstWord > -1 && searchResult != null && searchResult.Count > 0)
            {
                Int32 SearchLineIndex = firstWordItem.PDFLine.Index + searchLineBelowFirstWord;

                searchResult = searchResult.Where(currentPDFItem => currentPDFItem.PDFLine.Index == SearchLineIndex).ToList();
            }

            // As in the right-hand search, an empty result becomes null.
            if (searchResult != null && searchResult.Count > 0)
            {
                nextItems = searchResult;
            }
            #endregion


            return nextItems;
        }
        #endregion

        #region SearchFirstWordItem()
        /// <summary>
        /// Returns the first page, in search order, that holds a matching item. Within that page it
        /// takes the first match, or the last one when searching backward. Returns null when no
        /// page matches.
        /// </summary>
        internal PDFLineItem SearchFirstWordItem(String firstWord, Boolean searchSmooth, Int32 searchInPage, Int32 searchInLine, PDFReader.SearchDirection searchDirection)
        {
            PDFLineItem firstWordAppearance = null;

            Int32 pagesSearchFrom = 0;
            Int32 pagesSearchTill = 0;

            // A direction other than Forward or BackWard keeps a step of 1.
            Int32 pagesSearchStep = 1;

            switch (searchDirection)
            {
                case PDFReader.SearchDirection.Forward:
                    pagesSearchStep = 1;
                    break;
                case PDFReader.SearchDirection.BackWard:
                    pagesSearchStep = -1;
                    break;
                default:
                    break;
            }

            // With an unhandled direction, both bounds stay 0, so only the first page is searched.
            if (searchInPage == -1)
            {
                switch (searchDirection)
                {
                    case PDFReader.SearchDirection.Forward:
                        pagesSearchFrom = 0;
                        pagesSearchTill = _CurrentPDF.Pages.Count - 1;
                        break;
                    case PDFReader.SearchDirection.BackWard:
                        pagesSearchFrom = _CurrentPDF.Pages.Count - 1;
                        pagesSearchTill = 0;
                        break;
                    default:
                        break;
                }
            }
            // An explicit page gives exactly one iteration whatever the direction. A value below
            // -1 leaves both bounds at 0, so the first page is searched.
            if (searchInPage >= 0)
            {
                pagesSearchFrom = searchInPage;
                pagesSearchTill = pagesSearchFrom;
            }

            // The comparison follows the step's sign. Backward over three pages visits i = 2, 1,
            // 0.
            for (Int32 i = pagesSearchFrom; pagesSearchStep > 0 ? i <= pagesSearchTill : i >= pagesSearchTill; i += pagesSearchStep)
            {
                PDFPage targetPage = _CurrentPDF.Pages[i];

                List<PDFLineItem> searchRange = null;

                // A searchInLine below -1 leaves searchRange null, so every page is skipped and
                // the result is null.
                if (searchInLine == -1)
                {
                    searchRange = targetPage.AllItems();
                }
                else if (searchInLine > -1)
                {
                    searchRange = targetPage.Lines[searchInLine].Items;
                }

                if (searchRange != null && searchRange.Count > 0)
                {
                    List<PDFLineItem> searchResult = null;

                    // Smooth matching trims both sides and lowercases them with the current
                    // culture. Otherwise the text must be exactly equal, blanks and case included.
                    if (searchSmooth)
                    {
                        searchResult = searchRange.Where(currentPDFItem => currentPDFItem.Text.Trim().ToLower() == firstWord.Trim().ToLower()).ToList();
                    }
                    else
                    {
                        searchResult = searchRange.Where(currentPDFItem => currentPDFItem.Text == firstWord).ToList();
                    }

                    if (searchResult != null && searchResult.Count > 0)
                    {
                        firstWordAppearance = searchResult.First();

                        // Backward search takes the last match on the page, which is the
                        // occurrence nearest the end of the document.
                        if (searchDirection == PDFReader.SearchDirection.BackWard)
                        {
                            firstWordAppearance = searchResult.Last();
                        }

                    }

                    // Stops at the first page that yields a match, so later pages in search order
                    // are never inspected.
                    if (firstWordAppearance != null)
                    {
                        break;
                    }
                }
            }



            return firstWordAppearance;
        }
        #endregion

        #region GetTypedItems<T>()
        /// <summary>
        /// Converts each item's text with Convert.ChangeType under the current culture and keeps
        /// order, dropping items that fail. For T = Decimal, the texts "12.5" and "abc" yield a
        /// single value, 12.5. The list may therefore be shorter than the input, and it is empty,
        /// never null, for null or empty input.
        /// </summary>
        private List<T> GetTypedItems<T>(List<PDFLineItem> pDFLineItems)
        {
            List<T> itemsList = new List<T>();

            if (pDFLineItems != null && pDFLineItems.Count > 0)
            {
                Type itemType = typeof(T);

                foreach (PDFLineItem pDFItem in pDFLineItems)
                {
                    try
                    {
                        TypeCode objTypeCode = Type.GetTypeCode(itemType);

                        object item = Convert.ChangeType(pDFItem.Text, objTypeCode);

                        // For types whose TypeCode is Object, ChangeType returns the string
                        // unchanged, so this cast succeeds only when T can hold a string;
                        // otherwise the item is skipped here.
                        try
                        {
                            T val = (T)item;
                            itemsList.Add(val);
                        }
                        catch (Exception)
                        {
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            return itemsList;
        }
        #endregion


        #region SearchContainingItems()
        /// <summary>
        /// Collects every item whose text contains containingString on all selected pages, without
        /// stopping at the first hit. Pages are visited in the search direction, so the direction
        /// decides the order of results. Returns an empty list, never null, when nothing matches.
        /// </summary>
        internal List<PDFLineItem> SearchContainingItems(String containingString, Boolean searchSmooth, Int32 searchInPage, Int32 searchInLine, PDFReader.SearchDirection documentSearchDirection)
        {
            List<PDFLineItem> searchResult = new List<PDFLineItem>();

            Int32 pagesSearchFrom = 0;
            Int32 pagesSearchTill = 0;

            Int32 pagesSearchStep = 1;

            switch (documentSearchDirection)
            {
                case PDFReader.SearchDirection.Forward:
                    pagesSearchStep = 1;
                    break;
                case PDFReader.SearchDirection.BackWard:
                    pagesSearchStep = -1;
                    break;
                default:
                    break;
            }

            // The page range follows the same rules as in SearchFirstWordItem: -1 means all pages,
            // and unhandled or below -1 values search only the first page.
            if (searchInPage == -1)
            {
                switch (documentSearchDirection)
                {
                    case PDFReader.SearchDirection.Forward:
                        pagesSearchFrom = 0;
                        pagesSearchTill = _CurrentPDF.Pages.Count - 1;
                        break;
                    case PDFReader.SearchDirection.BackWard:
                        pagesSearchFrom = _CurrentPDF.Pages.Count - 1;
                        pagesSearchTill = 0;
                        break;
                    default:
                        break;
                }
            }
            if (searchInPage >= 0)
            {
                pagesSearchFrom = searchInPage;
                pagesSearchTill = pagesSearchFrom;
            }

            for (Int32 i = pagesSearchFrom; pagesSearchStep > 0 ? i <= pagesSearchTill : i >= pagesSearchTill; i += pagesSearchStep)
            {
                PDFPage targetPage = _CurrentPDF.Pages[i];

                List<PDFLineItem> searchRange = null;

                if (searchInLine == -1)
                {
                    searchRange = targetPage.AllItems();
                }
                else if (searchInLine > -1)
                {
                    searchRange = targetPage.Lines[searchInLine].Items;
                }

                if (searchRange != null && searchRange.Count > 0)
                {
                    List<PDFLineItem> searchInCurrentLines = null;

                    if (searchSmooth)
                    {
                        // Smooth matching trims and lowercases both the item text and the search
                        // string. An empty or all-blank search string is contained in every text
                        // and so matches every item.
                        searchInCurrentLines = searchRange.Where(currentPDFItem => currentPDFItem.Text.Trim().ToLower().Contains(containingString.Trim().ToLower())).ToList();
                    }
                    else
                    {
                        searchInCurrentLines = searchRange.Where(currentPDFItem => currentPDFItem.Text.Contains(containingString)).ToList();
                    }

                    if (searchInCurrentLines != null && searchInCurrentLines.Count > 0)
                    {
                        // Matches are appended page by page, keeping each page's item order.
                        searchResult.AddRange(searchInCurrentLines);
                    }
                }
            }

            return searchResult;
        }
        #endregion
    }
}
