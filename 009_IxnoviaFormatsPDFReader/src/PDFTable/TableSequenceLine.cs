using System;
using System.Collections.Generic;
using Ixnovia.Formats.PDF.Reader.Properties;

namespace Ixnovia.Formats.PDF.Reader.PDFTable
{
	/// <summary>
	/// Describes a sequence of a sequences in termination sequence.
	/// </summary>
	public class TableSequenceLine
	{
		/// <summary>
		/// Describes, how termination sequence should be compared with lines in PDF.
		/// </summary>
		public enum TableTerminationSequenceSearchMode
		{
			/// <summary>
			/// All words must be completely in correct order.
			/// </summary>
			Complete = 0,

			/// <summary>
			/// All words must be in correct order.
			/// </summary>
			Part = 1
		}

		/// <summary>
		/// Initializes an instance of <see cref="TableSequenceLine"/>
		/// </summary>
		/// <param name="sequenceLineWords">The sequence line words.</param>
		/// <param name="sequenceSearchMode">The sequence search mode.</param>
		public TableSequenceLine(List<string> sequenceLineWords, TableTerminationSequenceSearchMode sequenceSearchMode)
		{
			bool process = false;

			if (sequenceLineWords != null && sequenceLineWords.Count > 0)
			{
				process = true;
			}

			if (!process)
			{
				throw new ArgumentException(Resources.NoDetectionSequenceMessage + " " + Resources.ListEmptyMessage);
			}

			this.SequenceLineWords = sequenceLineWords;
			this.SequenceSearchMode = sequenceSearchMode;
		}

		/// <summary>
		/// Gets the sequence line words.
		/// </summary>
		/// <value>
		/// The sequence line words.
		/// </value>
		public List<string> SequenceLineWords { get; }

		/// <summary>
		/// Gets the sequence search mode.
		/// </summary>
		/// <value>
		/// The sequence search mode.
		/// </value>
		public 	TableTerminationSequenceSearchMode SequenceSearchMode { get;  }

	}
}
