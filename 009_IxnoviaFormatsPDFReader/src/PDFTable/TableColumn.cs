using System;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Description of single table column
	/// </summary>
	public class TableColumn
	{

		/// <summary>
		/// Initializes an instance of <see cref="Ixnovia.Formats.PDF.Reader.PDFTable.TableColumn" />
		/// </summary>
		/// <param name="name">Name of column.</param>
		/// <param name="leftBound">Left bound of table column.</param>
		/// <param name="rightBound">Right bound of table column.</param>
		internal TableColumn(string name, decimal leftBound, decimal rightBound)
		{
			if (name.Trim().Length == 0)
			{
				throw new ArgumentException(Properties.Resources.NoColumnnameMessage);
			}

			if (rightBound <= leftBound)
			{
				throw new ArgumentException(Properties.Resources.RightBoundTooSmallMessage);
			}

			this.Name = name;
			this.LeftBound = leftBound;
			this.RightBound = rightBound;
		}

		/// <summary>
		/// Gets the name of table column.
		/// </summary>
		/// <value>The name of table column.</value>
		public string Name { get; }

		/// <summary>
		/// Gets the left bound of table column.
		/// </summary>
		public decimal LeftBound { get; }

		/// <summary>
		/// Gets the right bound of table column.
		/// </summary>
		public decimal RightBound { get; }

	}
}
