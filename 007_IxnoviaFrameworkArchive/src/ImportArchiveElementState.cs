namespace Ixnovia.Framework.Archive
{
    /// <summary>
    /// Enumeration for import archiv element state
    /// </summary>
    public enum ImportArchiveElementState
    {
        /// <summary>
        /// True if Element is valid
        /// should be evaluated again
        /// </summary>
        Open = 0,

        /// <summary>
        /// True if Element is evaluated
        /// </summary>
        Closed = 1,

        /// <summary>
        /// True if Element is evaluate 
        /// with some errors 
        /// </summary>
        ClosedWithErrors = 2
    }
}
