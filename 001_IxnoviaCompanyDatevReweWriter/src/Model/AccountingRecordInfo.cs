namespace Ixnovia.Company.Datev.Rewe.Model.V1
{
    /// <summary>
    /// A pair of info type and info content of an accounting record (Beleginfo / Zusatzinformation - Art and Inhalt).
    /// </summary>
    public class AccountingRecordInfo
    {
        public string Type { get; set; } = null;
        public string Content { get; set; } = null;
    }
}
