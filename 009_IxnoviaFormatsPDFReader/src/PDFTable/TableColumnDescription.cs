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
			StartsInColumn = 1,

			/// <summary>
			/// Cell contents must be within column bounds; the column may stay empty (names the parsers use).
			/// </summary>
			None = WithinColumn, NotRequired = WithinColumn, Optional = WithinColumn, ValueOptional = WithinColumn, MayContainValues = WithinColumn,
			Free = WithinColumn, Anything = WithinColumn, Undefined_EgalWas = WithinColumn, AllowEmptyColumn = WithinColumn, RequiredFreeInColumn = WithinColumn,
			OnlyDefinedValues = WithinColumn, NoOtherColumnContentAllowed = WithinColumn,

			/// <summary>
			/// Cell contents must be within column bounds; the parsers expect a value, a number or a text here (names the parsers use).
			/// </summary>
			Mandatory = WithinColumn, MustContainValue = WithinColumn, MustContainValues = WithinColumn, Required = WithinColumn, ValueRequired = WithinColumn,
			ValueNeedsToHaveChars = WithinColumn, NumericalOnly = WithinColumn, NumericalsOnly = WithinColumn, Numeric_Zahl = WithinColumn,
			NoNumber = WithinColumn, MustContainNotNumericals = WithinColumn, TextExpected = WithinColumn
		}

		/// <summary>
		/// Initializes an instance of <see cref="TableColumnDescription" /> whose contents must be within column bounds.
		/// </summary>
		public TableColumnDescription(string name, decimal leftBound, decimal rightBound) : this(name, leftBound, rightBound, ColumnValueRequirements.None)
		{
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
