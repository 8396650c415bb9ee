/*
 * Gives every voucher metadata record the Id that keys it within an element.
 */
namespace Ixnovia.Framework.Archive
{
    public abstract class ImportArchiveVoucherMetadataBase
    {
        public string Id { get; set; }
    }
}
