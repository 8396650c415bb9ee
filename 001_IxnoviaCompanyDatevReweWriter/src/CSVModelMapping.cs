/*
 * Links a CSV column name to a model property across format versions.
 */
using System.Collections.Generic;

namespace Ixnovia.Company.Datev.Rewe.Writer
{
    internal class CSVModelMapping : CSVFieldInfoAbstract
    {
        #region public internal properties
        /// <summary>
        /// Without an entry for the written version, the column is left out; the first match wins.
        /// </summary>
        internal List<FieldVersionInfo> FieldVersionInfos { get;  set; } = new List<FieldVersionInfo>();
        #endregion

        #region constructors
        internal CSVModelMapping(string cSVFieldName, string modelPropertyName)
        {
            this.CSVFieldName = cSVFieldName;
            this.ModelPropertyName = modelPropertyName;
        }
        #endregion
    }
}
