/*
 * Holds a detected table built from a TableDescription: the columns are converted from its column
 * descriptions, and rows are added through the Rows list. ToArray flattens the table into a string
 * grid. Row 0 of the grid holds the column names, and each later row holds the joined item texts
 * of the matching cells. Dispose empties both lists.
 */
using Ixnovia.Formats.PDF.Reader.Properties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
    /// <summary>
    /// Implements a table structure
    /// </summary>
    public class Table : IDisposable
    {
        private bool _DisposedValue;

        /// <summary>
        /// Gets or sets the Rows
        /// </summary>
        public List<TableRow> Rows { get; } = new List<TableRow>();

        /// <summary>
        /// Gets or sets the Columns
        /// </summary>
        public readonly List<TableColumn> Columns = new();

        /// <summary>
        /// Detection description used while detecting the current table
        /// </summary>
        public readonly TableDescription TableDescription;

        private string _Name = "";

        /// <summary>
        /// Implements a table from its description
        /// </summary>
        /// <param name="tableDescription"></param>
        internal Table(TableDescription tableDescription)
        {
            // A null description fails with ArgumentException before any member is set.
            if (tableDescription == null)
                throw new ArgumentException(Resources.NoTableDescriptionMessage);
            // Goes through the Name setter, so a description with a blank name makes the
            // constructor throw.
            Name = tableDescription.Name;
            TableDescription = tableDescription;
            foreach (TableColumnDescription xDesc in TableDescription.ColumnDescriptions)
                Columns.Add((TableColumn)xDesc);
        }

        /// <summary>
        /// Gets or sets the Name
        /// </summary>
        public string Name
        {
            get
            { return _Name; }
            set
            {
                // Blank or whitespace-only names are rejected; a null name fails in Trim instead.
                if (value.Trim().Length == 0)
                    throw new ArgumentException(Resources.NameEmptyMessage);
                else
                    _Name = value;
            }
        }

        /// <summary>
        /// returns table in string[x,y] format
        /// </summary>
        /// <returns></returns>
        public string[,]? ToArray()
        {
            // Stays null when there are no rows or no columns.
            string[,] result = null;
            bool working = true;
            if (Rows == null || Rows.Count == 0)
            {
                working = false;
            }
            if (Columns == null || Columns.Count == 0)
            {
                working = false;
            }
            if (working)
            {
                // One extra row holds the headers, so 3 rows and 2 columns give a 4 by 2 grid.
                result = new string[Rows.Count + 1, Columns.Count - 1 + 1];

                for (int I = 0; I <= Columns.Count - 1; I++)
                {
                    // Header line breaks are reduced from CR LF to LF.
                    result[0, I] = Columns[I].Name.Replace("\r\n", "\n");
                }
                for (int I = 0; I <= Rows.Count - 1; I++)
                {
                    var currentRow = Rows[I];
                    for (int II = 0; II <= Columns.Count - 1; II++)
                    {
                        var currentColumn = Columns[II];
                        TableCell? filteredCellFromCurrentRow = null;
                        // When no cell of the row belongs to the column, indexing the empty result
                        // throws. The catch turns that into a null cell, which leaves the grid
                        // entry null.
                        try
                        {
                            filteredCellFromCurrentRow = (from CurrentCell in currentRow.TableCells
                                                          where CurrentCell.Column.Equals(currentColumn)
                                                          select CurrentCell).ToList()[0];
                        }
                        catch (Exception)
                        {
                        }
                        if (filteredCellFromCurrentRow != null && filteredCellFromCurrentRow.Items != null && filteredCellFromCurrentRow.Items.Count > 0)
                        {
                            var cellValue = "";
                            foreach (PDFLineItem tableCellItem in filteredCellFromCurrentRow.Items)
                            {
                                // Item texts are trimmed and joined by single spaces: " 12 " and
                                // "kg" give "12 kg".
                                if (cellValue != "")
                                    cellValue += " ";
                                cellValue += tableCellItem.Text.Trim();
                            }
                            // Cells whose joined text is empty stay null in the grid rather than
                            // "".
                            if (cellValue != "")
                            {
                                result[I + 1, II] = cellValue;
                            }
                        }
                    }
                }
            }
            return result;
        }



        #region  IDisposable Support 
        protected virtual void Dispose(bool disposing)
        {
            if (!_DisposedValue)
            {
                // Rows and Columns are cleared only when called through Dispose(); the flag is set
                // in either case.
                if (disposing)
                {
                    if (this.Rows != null)
                        this.Rows.Clear();
                    if (this.Columns != null)
                        this.Columns.Clear();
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
    }
}
