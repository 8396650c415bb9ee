/*
 * Gives a column's position and value format in one format version; the positions within a version
 * must run consecutively.
 */
namespace Ixnovia.Company.Datev.Rewe.Writer
{
    internal class FieldVersionInfo
    {
        internal int HeaderPosition { get; set; }

        internal CSVFormatVersionNumber CSVFormatVersion { get; set; }

        internal DatevCSVFieldType CSVFieldType { get; set; } = DatevCSVFieldType.Text;
    }
}
