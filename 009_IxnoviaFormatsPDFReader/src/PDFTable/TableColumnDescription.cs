namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Description of one single table column. Describes also the detection process of column in connection with table content.
	/// </summary>
	public class TableColumnDescription : TableColumn
	{
		/// <summary>
		/// Enum describes, bow the detection of cell content belonging to this column should be processed.
		/// </summary>
		public enum ColumnValueRequirements
		{
			/// <summary>
			/// Cell contents must be completely within column bounds
			/// </summary>
			WithinColumn = 0,

			/// <summary>
			/// Cell content must only start within column.
			/// </summary>
			StartsInColumn = 1
		}

		/// <summary>
		/// Initializes an instance of <see cref="TableColumnDescription" />
		/// </summary>
		/// <param name="name">Name of column.</param>
		/// <param name="leftBound">Left bound of table column.</param>
		/// <param name="rightBound">Right bound of table column.</param>
		/// <param name="columnValueRequirement">Describes, how values of column must pass, to become effectively a column value.</param>
		public TableColumnDescription(string name, decimal leftBound, decimal rightBound, ColumnValueRequirements columnValueRequirement) : base (name, leftBound, rightBound)
		{
			this.ColumnValueRequirement = columnValueRequirement;
		}

		/// <summary>
		/// Gets the column value requirement.
		/// </summary>
		public ColumnValueRequirements ColumnValueRequirement { get; }
	}
}
