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
			Part = 1,

			/// <summary>
			/// All words must be completely in correct order (names the parsers use).
			/// </summary>
			EXACT = Complete, MatchExact = Complete, ExactText = Complete, tsslEqual = Complete, Equals = Complete,

			/// <summary>
			/// All words must be in correct order (names the parsers use).
			/// </summary>
			Forward = Part, Backward = Part, MatchingArgument = Part, AllWordsInRange = Part, Sequential = Part, Continuous = Part, OneHit = Part,
			InclusiveMatch = Part, All = Part, JumpLine = Part, FromNewLine = Part, AnyTime = Part, OnlyFresh = Part, TableEndLine = Part, Start = Part,
			Ending = Part, AnywhereInLine = Part, ExtensiveCompareForOneLine = Part, MatchText = Part,

			/// <summary>
			/// All words must be contained in the texts of the line, in correct order.
			/// </summary>
			Contains = 2, TextContains = Contains, MatchContains = Contains, ContainsAllTexts = Contains,

			/// <summary>
			/// At least one word must be contained in a text of the line.
			/// </summary>
			ContainsAtLeastOneText = 3,

			/// <summary>
			/// The line must begin with the words, in correct order.
			/// </summary>
			BeginsWith = 4, BeginsWithElement = BeginsWith, StartsWith = BeginsWith, STARTS_WITH = BeginsWith, StartsWithForWholeText = BeginsWith,

			/// <summary>
			/// All words must be in the line, in any order.
			/// </summary>
			AllWordsInAnyOrderOrLine = 5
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
