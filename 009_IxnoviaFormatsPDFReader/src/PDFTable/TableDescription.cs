using System;
using System.Collections.Generic;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Represents a description of a table containing name of table and desciptions of columns.
	/// </summary>
	public class TableDescription
	{
		private bool _PageUpperBoundAsTableStartAllowed;
		private bool _PageLowerBoundAsTableEndAllowed;

		/// <summary>
		/// Initializes an instance of <see cref="TableDescription" />
		/// </summary>
		/// <param name="name">Name of table description.</param>
		/// <param name="headerTerminationSequences">List of lines describing a sequences of lines not belonging to the described table and signalling the start of described table.</param>
		/// <param name="footerTerminationSequences">List of lines describing a sequences of lines not belonging to the described table and signalling the end of described table.</param>
		/// <param name="columnDescriptions">List of column descriptions.</param>
		public TableDescription(string name, List<TableTerminationSequence> headerTerminationSequences, List<TableTerminationSequence> footerTerminationSequences, List<TableColumnDescription> columnDescriptions)
		{
			if (name.Trim().Length == 0)
			{
				throw new ArgumentException(Properties.Resources.NoNameOfTableDescriptionMessage);
			}

			if (columnDescriptions == null || columnDescriptions.Count == 0)
			{
				throw new ArgumentException(Properties.Resources.NoColumnDescriptionMessage);
			}
			
			this.Name = name;
			this.ColumnDescriptions = columnDescriptions;
			this.HeaderTerminationSequences = headerTerminationSequences;
			this.FooterTerminationSequences = footerTerminationSequences;
			this._PageUpperBoundAsTableStartAllowed = PageUpperBoundAsTableStartAllowed;
			this._PageLowerBoundAsTableEndAllowed = PageLowerBoundAsTableEndAllowed;
		}

		/// <summary>
		/// Gets the name of table description.
		/// </summary>
		/// <value>The name of table description.</value>
		public string Name { get; }

		/// <summary>
		/// Gets the list of column descriptions.
		/// </summary>
		/// <value>The column descriptions.</value>
		public List<TableColumnDescription> ColumnDescriptions { get; }

		/// <summary>
		/// Gets the list of lines describing a sequences of lines not belonging to the described table and signalling the start of described table.
		/// </summary>
		/// <value>The header termination sequences.</value>
		public List<TableTerminationSequence> HeaderTerminationSequences { get; }

		/// <summary>
		/// Gets the list of lines describing a sequences of lines not belonging to the described table and signalling the end of described table.
		/// </summary>
		/// <value>The footer termination sequences.</value>
		public List<TableTerminationSequence> FooterTerminationSequences { get; }

		/// <summary>
		/// Gets or sets a value indicating whether the table can start at the page upper bound.
		/// </summary>
		/// <value>
		///   <c>true</c> if [page upper bound as table start allowed]; otherwise, <c>false</c>.
		/// </value>
		public bool PageUpperBoundAsTableStartAllowed { get { return this._PageUpperBoundAsTableStartAllowed; } set { this._PageUpperBoundAsTableStartAllowed = value; } }

		/// <summary>
		/// Gets or sets a value indicating whether the table can end at page lower bound.
		/// </summary>
		/// <value>
		///   <c>true</c> if [page lower bound as table end allowed]; otherwise, <c>false</c>.
		/// </value>
		public bool PageLowerBoundAsTableEndAllowed { get { return this._PageLowerBoundAsTableEndAllowed; } set { this._PageLowerBoundAsTableEndAllowed = value; } }

	}
}
