using System;
using System.Collections.Generic;
using Ixnovia.Formats.PDF.Reader.Properties;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Describes a sequence of sequence lines.
	/// </summary>
	public class TableTerminationSequence
	{
		/// <summary>
		/// Initializes an instance of <see cref="TableTerminationSequence" />
		/// </summary>
		/// <param name="sequenceLines">List of sequence lines describing a sequence of words.</param>
		/// <param name="takeTerminationLine">Determines, if detected sequence serves as table termination and, so, should not be returned.</param>
		public TableTerminationSequence(List<TableSequenceLine> sequenceLines, bool takeTerminationLine)
		{
			bool process = false;

			if (sequenceLines != null && sequenceLines.Count > 0)
			{
				foreach (TableSequenceLine l in sequenceLines)
				{
					if (l.SequenceLineWords.Count > 0)
					{
						process = true;
						break;
					}
				}
				
			}

			if (!process)
			{
				throw new ArgumentException(Resources.NoDetectionSequenceMessage + " " + Resources.ListEmptyMessage);
			}

			this.SequenceLines = sequenceLines;
			this.TakeTerminationLine = takeTerminationLine;

		}

		/// <summary>
		/// Gets the list of sequence lines.
		/// </summary>
		/// <value>
		/// The sequence lines.
		/// </value>
		public List<TableSequenceLine> SequenceLines { get; }

		/// <summary>
		/// Determines, if detected sequence serves as table termination and, so, should not be returned.
		/// </summary>
		/// <value>
		///   <c>true</c> if the termination line should be taken; otherwise, <c>false</c>.
		/// </value>
		public bool TakeTerminationLine { get; }
	}
}
