/*
 * One row of the archive metadata file per archived file or folder. ElementId also names its .arc
 * and .csv files, and closing sets State and the voucher fields.
 */
using System;

namespace Ixnovia.Framework.Archive
{
    public class ImportArchiveElementMetadata
    {
        public DateTime ArchiveDate { get; set; }

        public string FileName { get; set; }

        public bool IsFolder { get; set; }

        public string ElementId { get; set; }

        public ImportArchiveElementState State { get; set; }

        public int VoucherCount { get; set; }

        public DateTime VoucherDateFrom { get; set; }

        public DateTime VoucherDateTo { get; set; }

        public string Comment { get; set; }
    }
}
