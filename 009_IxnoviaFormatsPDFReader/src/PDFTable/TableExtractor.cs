using System;
using System.Collections.Generic;
using System.Linq;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Provides a table extractor for PDF instance
	/// </summary>
	public class TableExtractor
	{

		/// <summary>
		/// Initializes a new instance of the <see cref="TableExtractor"/> class.
		/// </summary>
		internal TableExtractor()
		{

		}

		/// <summary>
		/// Gets table from pdf byte array containing table defined in <see cref="TableDescription" />.
		/// </summary>
		/// <param name="pDF">PDF instance.</param>
		/// <param name="tableDescription">Description of table.</param>
		/// <param name="pageIndexFrom">First page, where search should begin (indexed from 1).</param>
		/// <param name="pageIndexTo">Last page, where search should end (indexed from 1).</param>
		/// <returns>Returns an instance of <see cref="Table"/> with table contents found on PDF.</returns>
		internal Table GetTable(PDF pDF, TableDescription tableDescription, int pageIndexFrom, int pageIndexTo)
		{
			Table t = null;
			List<TableRow> tableRows = new List<TableRow>();


			List<TableTerminationInfo> tabIfo = this.GetTableTerminations(pDF, tableDescription, pageIndexFrom, pageIndexTo);

			if (tabIfo != null && tabIfo.Count > 0)
			{
				foreach (TableTerminationInfo i in tabIfo)
				{
					List<TableRow> pageTableRows = this.GetPageTableRows(i, tableDescription.ColumnDescriptions);

					if (pageTableRows != null && pageTableRows.Count > 0)
					{
						tableRows.AddRange(pageTableRows);
					}
				}

				if (tableRows.Count > 0)
				{
					t = new Table(tableDescription);
					t.Rows.AddRange(tableRows);
				}
			}

			return t;
		}

		/// <summary>
		/// Gets the table termination infos from pdf.
		/// </summary>
		/// <param name="pDF">PDF instance.</param>
		/// <param name="tableDescription">Description of table.</param>
		/// <param name="pageIndexFrom">First page, where search should begin (indexed from 1).</param>
		/// <param name="pageIndexTo">Last page, where search should end (indexed from 1).</param>
		/// <returns>Returns a list of instances of <see cref="TableTerminationInfo"/> with table contents found on PDF.</returns>
		private List<TableTerminationInfo> GetTableTerminations(PDF pDF, TableDescription tableDescription, int pageIndexFrom, int pageIndexTo)
		{
			List<TableTerminationInfo> terminationInfos = null;
			List<PDFPage> pages = new List<PDFPage>();
			if (pageIndexFrom > -1 && pageIndexTo > -1)
			{
				for (int i = pageIndexFrom; i <= pageIndexTo; i++)
				{
					pages.Add(pDF.Pages[i]);
				}
			}
			else
			{
				pages = pDF.Pages;
			}

			if (pDF != null && pDF.Pages.Count > 0)
			{
				List<TableTerminationInfo> LTableTerminationInfo = new List<TableTerminationInfo>();

				foreach (PDFPage p in pages)
				{
					TableTerminationInfo PTableTerminationInfo = this.GetTableTerminations(p, tableDescription);

					if (PTableTerminationInfo != null && PTableTerminationInfo.Page != null)
					{
						LTableTerminationInfo.Add(PTableTerminationInfo);
					}
				}

				if (LTableTerminationInfo.Count > 0)
				{
					terminationInfos = LTableTerminationInfo;
				}
			}

			return terminationInfos;
		}

		/// <summary>
		/// Gets the table termination info of pdf page.
		/// </summary>
		/// <param name="page">Instance of PDFPage.</param>
		/// <param name="tableDescription">Description of table.</param>
		/// <returns>Returns an instance of <see cref="TableTerminationInfo"/> with table contents found on PDF page.</returns>
		private TableTerminationInfo GetTableTerminations(PDFPage page, TableDescription tableDescription)
		{
			TableTerminationInfo terminationInfo = null;

			bool process = true;
			if (!page.HasText)
			{
				process = false;
			}

			if (process && tableDescription == null)
			{
				process = false;
			}

			decimal TableStartBound = page.UpperBound();

			PDFLine PageTableStartLine = null;
			TableTerminationSequence TableStartTerminationSequence = null;
			decimal tableEndBound = page.LowerBound();

			PDFLine PageTableEndLine = null;
			TableTerminationSequence tableEndTerminationSequence = null;

			if (process && tableDescription.HeaderTerminationSequences != null && tableDescription.HeaderTerminationSequences.Count > 0)
			{
				process = false;

				foreach (TableTerminationSequence hTs in tableDescription.HeaderTerminationSequences)
				{
					PageTableStartLine = this.GetStartSequenceLine(page, null, 0, hTs);
					TableStartTerminationSequence = hTs;
					if (PageTableStartLine != null)
					{
						process = true;
						break;
					}
				}

				if (tableDescription.PageUpperBoundAsTableStartAllowed)
				{
					process = true;
				}

			}

			if (process && tableDescription.FooterTerminationSequences != null && tableDescription.FooterTerminationSequences.Count > 0)
			{
				process = false;

				foreach (TableTerminationSequence ftS in tableDescription.FooterTerminationSequences)
				{
					PageTableEndLine = this.GetEndSequenceLine(page, null, 0, ftS);
					tableEndTerminationSequence = ftS;
					if (PageTableEndLine != null)
					{
						process = true;
						break;
					}
				}

				if (tableDescription.PageLowerBoundAsTableEndAllowed)
				{
					process = true;
				}
			}

			if (process)
			{
				if (PageTableStartLine != null)
				{
					if (TableStartTerminationSequence.TakeTerminationLine)
					{
						TableStartBound = PageTableStartLine.UpperBound;
					}
					else
					{
						TableStartBound = PageTableStartLine.LowerBound;
					}
				}


				if (PageTableEndLine != null)
				{
					if (tableEndTerminationSequence.TakeTerminationLine)
					{
						tableEndBound = PageTableEndLine.LowerBound;
					}
					else
					{
						tableEndBound = PageTableEndLine.UpperBound;
					}
				}
				
				terminationInfo = new TableTerminationInfo(page, TableStartBound, tableEndBound);
			}


			return terminationInfo;
		}

		/// <summary>
		/// Gets the start sequence line of a detection sequence.
		/// </summary>
		/// <param name="page">Instance of PDFPage.</param>
		/// <param name="pDFLineStart">Start line for searching table start.</param>
		/// <param name="sequenceLine">Current line of sequence for searching table start.</param>
		/// <param name="terminationSequence">Termination sequence.</param>
		/// <returns>Start <see cref="PDFLine"/> indicating possible table start.</returns>
		private PDFLine GetStartSequenceLine(PDFPage page, PDFLine pDFLineStart, int sequenceLine, TableTerminationSequence terminationSequence)
		{
			PDFLine tableStartLine = null;

			int lastSequenceLine = terminationSequence.SequenceLines.Count - 1;

			int lineIndexMax = page.Lines.Count - 1;
			int lineIndex = 0;

			if (pDFLineStart != null)
			{
				lineIndex = pDFLineStart.Index;
			}

			for (int i = lineIndex; i <= lineIndexMax; i++)
			{
				PDFLine checkPDFLine = page.Lines[i];

				if (this.IsSequenceMatching(checkPDFLine, terminationSequence.SequenceLines[sequenceLine].SequenceLineWords, terminationSequence.SequenceLines[sequenceLine].SequenceSearchMode))
				{
					if (sequenceLine < lastSequenceLine)
					{
						if (checkPDFLine.Index + 1 > page.Lines.Count - 1) continue;
						sequenceLine = sequenceLine + 1;
						tableStartLine = this.GetStartSequenceLine(page, page.Lines[checkPDFLine.Index + 1], sequenceLine, terminationSequence);
						break;
					}
					else
					{
						tableStartLine = checkPDFLine;
						break;
					}
				}
			}

			return tableStartLine;
		}

		/// <summary>
		/// Gets the end sequence line of a detection sequence.
		/// </summary>
		/// <param name="page">Instance of PDFPage.</param>
		/// <param name="pDFLineStart">Start line for searching table end.</param>
		/// <param name="sequenceLine">Current line of sequence for searching table end.</param>
		/// <param name="terminationSequence">Termination sequence.</param>
		/// <returns>End <see cref="PDFLine"/> indicating possible table end.</returns>
		private PDFLine GetEndSequenceLine(PDFPage page, PDFLine pDFLineStart, int sequenceLine, TableTerminationSequence terminationSequence)
		{
			PDFLine tableEndLine = null;

			int lastSequenceLine = terminationSequence.SequenceLines.Count - 1;

			int lineIndex = page.Lines.Count - 1;

			if (pDFLineStart != null)
			{
				lineIndex = pDFLineStart.Index;
			}

			for (int i = lineIndex; i >= 0; i--)
			{
				PDFLine checkPDFLine = page.Lines[i];

				if (this.IsSequenceMatching(checkPDFLine, terminationSequence.SequenceLines[sequenceLine].SequenceLineWords, terminationSequence.SequenceLines[sequenceLine].SequenceSearchMode))
				{
					if (sequenceLine < lastSequenceLine)
					{
						if (checkPDFLine.Index - 1 <= 0) continue;
						sequenceLine = sequenceLine + 1;
						tableEndLine = this.GetEndSequenceLine(page, page.Lines[checkPDFLine.Index - 1], sequenceLine, terminationSequence);
						break;
					}
					else
					{
						tableEndLine = checkPDFLine;
						break;
					}
				}
			}

			return tableEndLine;

		}



		private bool IsSequenceMatching(PDFLine pDFLine, List<string> sequenceWords, TableSequenceLine.TableTerminationSequenceSearchMode searchMode)
		{
			bool ret = false;
			bool process = true;

			if (pDFLine.Items == null || pDFLine.Items.Count == 0)
			{
				process = false;
			}

			if (sequenceWords == null || sequenceWords.Count == 0)
			{
				process = false;
			}

			if (process && searchMode == TableSequenceLine.TableTerminationSequenceSearchMode.Complete && sequenceWords.Count != pDFLine.Items.Count)
			{
				process = false;
			}

			if (process && searchMode == TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)
			{
				ret = sequenceWords.Any(w => pDFLine.Items.Any(item => this.IsWordMatching(w, item.Text, searchMode)));
				process = false;
			}

			if (process)
			{
				int itemIndexLast = -1;
				int itemIndexStart = 0;

				for (int i = 0; i <= sequenceWords.Count - 1; i++)
				{
					int itemIndex = -1;

					if (searchMode == TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInAnyOrderOrLine)
					{
						itemIndexStart = 0;
						itemIndexLast = -1;
					}

					for (int j = itemIndexStart; j <= pDFLine.Items.Count - 1; j++)
					{
						if (this.IsWordMatching(sequenceWords[i], pDFLine.Items[j].Text, searchMode))
						{
							itemIndex = j;
							break;
						}
					}

					if (itemIndex == -1)
					{
						process = false;
						break;
					}
					else
					{
						if (itemIndex > itemIndexLast && (searchMode != TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith || itemIndex == i))
						{
							itemIndexLast = itemIndex;
							itemIndexStart = itemIndex + 1;
						}
						else
						{
							process = false;
							break;
						}
					}

				}

				if (process)
				{
					ret = true;
				}
			}

			return ret;
		}

		// Compares a word of a sequence line with the text of a line item: contained for the Contains modes, else equal.
		private bool IsWordMatching(string sequenceWord, string itemText, TableSequenceLine.TableTerminationSequenceSearchMode searchMode)
		{
			if (searchMode == TableSequenceLine.TableTerminationSequenceSearchMode.Contains || searchMode == TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)
			{
				return itemText.Trim().ToUpper().Contains(sequenceWord.Trim().ToUpper());
			}

			return sequenceWord.Trim().ToUpper() == itemText.Trim().ToUpper();
		}

		/// <summary>
		/// Gets the list of table rows with table cells in page.
		/// </summary>
		/// <param name="tableTerminationInfo">Table temrination info.</param>
		/// <param name="columnDescriptions">List of table column descriptions.</param>
		/// <returns>Returns a list of instances of <see cref="TableRow"/> with table contents found on PDF.</returns>
		private List<TableRow> GetPageTableRows(TableTerminationInfo tableTerminationInfo, List<TableColumnDescription> columnDescriptions)
		{
			List<TableRow> rows = null;

			bool process = true;

			List<TableRow> PageTableRows = new List<TableRow>();

			List<PDFLine> LPDFLines = null;
			
			if (tableTerminationInfo == null || tableTerminationInfo.Page == null)
			{
				process = false;
			}

			if (process)
			{
				if (columnDescriptions == null || columnDescriptions.Count == 0) process = false;
			}

			if (process)
			{
				LPDFLines = tableTerminationInfo.Page.Lines.Where(currentPDFLine => currentPDFLine.UpperBound >= tableTerminationInfo.TableStartBound && currentPDFLine.LowerBound <= tableTerminationInfo.TableEndBound).OrderBy(currentPDFLine => currentPDFLine.UpperBound).ToList();

				if (LPDFLines == null || LPDFLines.Count == 0)
				{
					process = false;
				}
			}

			if (process)
			{
				foreach (PDFLine l in LPDFLines)
				{
					TableRow tableRow = new TableRow();

					foreach (TableColumnDescription columnDescription in columnDescriptions)
					{
						TableColumn CurrentTableColumn = columnDescription;
						List<PDFLineItem> LPDFLineItem = null;

						if (columnDescription.ColumnValueRequirement == TableColumnDescription.ColumnValueRequirements.WithinColumn)
						{
							LPDFLineItem = l.Items.Where(CurrentLineItem => CurrentLineItem.LeftBound >= columnDescription.LeftBound && CurrentLineItem.RightBound <= columnDescription.RightBound).OrderBy(CurrentLineItem => CurrentLineItem.LeftBound).ToList();
						}
						
						if (columnDescription.ColumnValueRequirement == TableColumnDescription.ColumnValueRequirements.StartsInColumn)
						{
							LPDFLineItem = l.Items.Where(CurrentLineItem => CurrentLineItem.LeftBound >= columnDescription.LeftBound && CurrentLineItem.LeftBound <= columnDescription.RightBound).OrderBy(CurrentLineItem => CurrentLineItem.LeftBound).ToList();
						}
						

						
						if (LPDFLineItem != null && LPDFLineItem.Count > 0)
						{
							TableCell CurrentTableCell = new TableCell(tableRow, CurrentTableColumn, LPDFLineItem);
							tableRow.TableCells.Add(CurrentTableCell);
						}
						
						
					}

					if (tableRow.TableCells != null && tableRow.TableCells.Count > 0)
					{
						PageTableRows.Add(tableRow);
					}

				}

				if (PageTableRows.Count > 0)
				{
					rows = PageTableRows;
				}

			}

			return rows;
		}
	}
}
