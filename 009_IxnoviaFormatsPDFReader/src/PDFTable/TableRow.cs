using System;
using System.Linq;
using Ixnovia.Formats.PDF.Reader.Properties;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Represents a row of a table.
	/// </summary>
	public class TableRow : IDisposable
	{

		private TableCells _TableCells;

		/// <summary>
		/// Initializes a new instance of the <see cref="TableRow"/> class.
		/// </summary>
		internal TableRow()
		{
			this._TableCells = new TableCells();
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="TableRow"/> class.
		/// </summary>
		/// <param name="Cells">The cells.</param>
		internal TableRow(TableCells Cells)
		{
			if (Cells == null || Cells.Count == 0)
			{
				throw new ArgumentException(Resources.NoCellsMessage);
			}

			this._TableCells = Cells;
		}

		/// <summary>
		/// Gets the table cells.
		/// </summary>
		/// <value>
		/// The table cells.
		/// </value>
		public TableCells TableCells
		{
			get
			{
				return this._TableCells;
			}
		}
		
		/// <summary>
		/// Returns a <see cref="System.String" /> that represents this instance.
		/// </summary>
		/// <returns>
		/// A <see cref="System.String" /> that represents this instance.
		/// </returns>
		public override String ToString()
		{
			String ret = this._TableCells[0].CellValue;

			foreach (TableCell t in this._TableCells.Skip(1))
			{
				ret = ret + "; " + t.CellValue;
			}

			return ret;
		}

		/// <summary>
		/// Checks if the row has a cell, that refers to a column with given name.
		/// </summary>
		/// <param name="columnName">Name of column.</param>
		/// <returns>True, if row has cell, belonging to mentioned column.</returns>
		public bool HasItem(string columnName)
		{
			return (this._TableCells.Item(columnName) != null);
		}

		#region IDisposable Support
		private bool _DisposedValue = false;

		protected virtual void Dispose(bool disposing)
		{
			if (!_DisposedValue)
			{
				if (disposing)
				{
					this._TableCells.Clear();
				}
			}
			_DisposedValue = true;
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}
		#endregion
	}
}
