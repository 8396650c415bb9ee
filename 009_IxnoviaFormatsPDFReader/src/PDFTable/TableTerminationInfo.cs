namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Represents terminating contents containing table to be extracted.
	/// </summary>
	internal class TableTerminationInfo
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="TableTerminationInfo"/> class.
		/// </summary>
		/// <param name="page">The page.</param>
		/// <param name="tableStartBound">Table start bound.</param>
		/// <param name="tableEndBound">Table end bound.</param>
		internal TableTerminationInfo(PDFPage page, decimal tableStartBound, decimal tableEndBound)
		{
			this.Page = page;
			this.TableStartBound = tableStartBound;
			this.TableEndBound = tableEndBound;
		}

		/// <summary>
		/// Gets the page.
		/// </summary>
		/// <value>
		/// The page.
		/// </value>
		internal PDFPage Page { get; }

		/// <summary>
		/// Gets the start of table at the page.
		/// </summary>
		/// <value>
		/// The start of table at the page.
		/// </value>
		internal decimal TableStartBound { get; }

		/// <summary>
		/// Gets the end of table at the page.
		/// </summary>

		/// <value>
		/// The end of table at the page.
		/// </value>
		internal decimal TableEndBound { get; }

	}
}
