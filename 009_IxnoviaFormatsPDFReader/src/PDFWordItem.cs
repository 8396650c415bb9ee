namespace Ixnovia.Formats.PDF.Reader
{
    /// <summary>
    /// Contains all props for a PDFWordItem
    /// </summary>
    public class PDFWordItem
    {
        internal PDFWordItem(string text, decimal top, decimal left, decimal width, decimal height)
        {
            Text = text;
            Top = top;
            Left = left;
            Width = width;
            Height = height;
        }


        /// <summary>
        /// Gets the Text
        /// </summary>
        public string Text { get; }

        /// <summary>
        /// Gets the Top
        /// </summary>
        public decimal Top { get; }

        /// <summary>
        /// Gets the Left
        /// </summary>
        public decimal Left { get; }

        /// <summary>
        /// Gets the Width
        /// </summary>
        public decimal Width { get; }

        /// <summary>
        /// Gets the Height
        /// </summary>
        public decimal Height { get; }
    }
}
