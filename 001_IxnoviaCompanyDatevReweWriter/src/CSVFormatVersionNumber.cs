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
        [Description("700")] _1_00 = v7_00, // name used by the program for the bookings file
        [Description("700")] V1 = v7_00, // name used by the program for the creditor master data file

    }
}
