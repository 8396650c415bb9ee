namespace Ixnovia.Company.Datev.Rewe.Writer
{
    internal abstract class CSVFieldInfoAbstract
    {
        /// <summary>
        /// Name of the field within the Datev CSV file
        /// </summary>
        internal string CSVFieldName { get; set; } = null;

        /// <summary>
        /// If a Datev field is not supported, e.g. KOST2.
        /// If this property is a null reference or an empty string then the field will always be empty.
        /// If this property has a name of another property of the model then an exception is thrown because 
        /// this field has a value != null that cannot be handled, e.g. KOST2
        /// </summary>
        internal bool IsNotSupported { get; set; } = false;

        /// <summary>
        /// Name of the Datev-supported field of the model
        /// </summary>
        internal string ModelPropertyName { get; set; } = null;

        /// <summary>
        /// If there is no field of the model that covers a Datev field of a particular Rewe Format like e.g. KONT4-KONT5-KONT15
        /// and handling of the field is provided by code rather than by a model Property
        /// </summary>
        internal bool MustBeSupportedByMethod { get; set; } = false; 
    }
}
