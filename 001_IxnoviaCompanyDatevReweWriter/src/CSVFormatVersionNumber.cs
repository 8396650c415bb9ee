namespace Ixnovia.Company.Datev.Rewe.Writer
{
    using System.ComponentModel;

    /// <summary>
    /// CSVVersionNumber
    /// </summary>
    public enum CSVFormatVersionNumber
    {
        [Description("510")] v5_10 = 0,
        [Description("700")] v7_00 = 1,

    }
}
