/*
 * Defines the column layout of an account-caption CSV export and writes a list of
 * AccountDescription records with it. InitCSVModelMappings registers three columns, account
 * number, caption and language, into the inherited CSVModelMappings list, each at the same
 * position in v5_10 and v7_00. WriteFile validates the header and then hands that list and the
 * records to the base class writer.
 */
using System.Collections.Generic;
using Ixnovia.Company.Datev.Rewe.Model.V1;

namespace Ixnovia.Company.Datev.Rewe.Writer
{
    public class AccountDescriptionsFileWriter : FileWriterAbstract
    {
        public AccountDescriptionsFileWriter()
        {
         
        }

        protected override void InitCSVModelMappings()
        {
            // Each mapping pairs a CSV column name with an AccountDescription property name and
            // gets one entry per format version. Only the account number passes an explicit field
            // type, Number.
            CSVModelMapping accountNoMapping = new CSVModelMapping("Konto", "AccountNo");

            AddFieldVersionInfo(accountNoMapping, CSVFormatVersionNumber.v5_10, 1, DatevCSVFieldType.Number);
            AddFieldVersionInfo(accountNoMapping, CSVFormatVersionNumber.v7_00, 1, DatevCSVFieldType.Number);

            CSVModelMappings.Add(accountNoMapping);

            CSVModelMapping captionMapping = new CSVModelMapping("Kontenbeschriftung", "Caption");

            AddFieldVersionInfo(captionMapping, CSVFormatVersionNumber.v5_10, 2);
            AddFieldVersionInfo(captionMapping, CSVFormatVersionNumber.v7_00, 2);

            CSVModelMappings.Add(captionMapping);

            CSVModelMapping languageMapping = new CSVModelMapping("Sprach-ID", "Language");

            AddFieldVersionInfo(languageMapping, CSVFormatVersionNumber.v5_10, 3);
            AddFieldVersionInfo(languageMapping, CSVFormatVersionNumber.v7_00, 3);

            CSVModelMappings.Add(languageMapping);
        }

        public int WriteFile(string path, string fileName, FileHeader fileHeader, List<AccountDescription> accountDescriptions)
        {
            // Passes false as Validate's second argument, where the accounting writer passes true.
            // Validation runs before the base WriteFile call, so a rejected header stops the
            // write.
            Validate(fileHeader, false);

            return WriteFile(path, fileName, fileHeader, CSVModelMappings, accountDescriptions);
        }
    }
}
