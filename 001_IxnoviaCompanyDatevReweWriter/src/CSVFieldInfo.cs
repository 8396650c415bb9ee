/*
 * Describes one column for a single format version: its position and value type.
 */
namespace Ixnovia.Company.Datev.Rewe.Writer
{
    internal class CSVFieldInfo : CSVFieldInfoAbstract
    {
        internal int HeaderPosition { get; set; }

        internal DatevCSVFieldType CSVFieldType { get; set; } = DatevCSVFieldType.Text;
    }
}
