namespace Ixnovia.Company.Datev.Rewe.Model.V1
{
    /// <summary>
    /// One line of a Datev account descriptions file (Kontenbeschriftungen).
    /// </summary>
    public class AccountDescription
    {
        public int AccountNo { get; set; } = 0;
        public string Caption { get; set; } = null;
        public string Language { get; set; } = null;
    }
}
