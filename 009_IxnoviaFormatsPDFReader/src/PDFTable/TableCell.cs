using Ixnovia.Formats.PDF.Reader.Properties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
    /// <summary>
    /// Implements a TableCell class.
    /// </summary>
    public class TableCell
    {
        /// <summary>
        /// Creates a TableCell from its row, column and items
        /// </summary>
        /// <param name="row"></param>
        /// <param name="column"></param>
        /// <param name="items"></param>
        /// <exception cref="ArgumentException"></exception>
        public TableCell(TableRow row,TableColumn column, List<PDFLineItem> items)
        {
            Row = row ?? throw new ArgumentException(Resources.NoLineMessage);
            Column = column ?? throw new ArgumentException(Resources.NoColumnMessage);
            Items = items?? throw new ArgumentException(Resources.NoItemMessage);
            CellValue = "";
            foreach (PDFLineItem EachItem in items)
            {
                CellValue += EachItem.Text.Trim();
            }
        }

        /// <summary>
        /// Gets the  List of all PDFLineItem that belong to one Cell
        /// </summary>
        public List<PDFLineItem> Items { get;}

        /// <summary>
        /// Gets the Cell value
        /// </summary>
        public string CellValue { get; }

        /// <summary>
        /// Gets the TableRow to which this Cell belongs to
        /// </summary>
        public TableRow Row { get; }

        /// <summary>
        /// Gets the TableColumn to which this Cell belongs to
        /// </summary>
        public TableColumn Column { get; }

        
        /// <summary>
        /// Returns the Text of all items separated by a blank
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            var result = Items[0].Text;
            foreach (var xLI in Items.Skip(1))
            {
                result += " " + xLI.Text;
            }
            return result;
        }
    }

    /// <summary>
    /// List of all TableCells that belongs to one TableRow
    /// </summary>
    public class TableCells : List<TableCell>
    {
        internal TableCells()
        {
        }

        /// <summary>
        /// Gets the TableCell from the cells collection in case the columnName matches
        /// </summary>
        /// <param name="columnName"></param>
        /// <returns>null in case no matching cell is available</returns>
        public TableCell? Item(string columnName)
        {
            TableCell? result = null;
            var filteredResult = (from currentCell in this
                                  where currentCell.Column.Name.ToLower() == columnName.ToLower()
                                  select currentCell).ToList();
            if (filteredResult != null && filteredResult.Count == 1)
                result = filteredResult[0];
            return result;
        }

        /// <summary>
        /// Access Table Cell using integer based index from first to last
        /// </summary>
        /// <param name="Index"></param>
        /// <returns></returns>
        public TableCell Item(int Index)
        {
            {
                return base[Index];
            }
        }
    }
}
