using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Text;
using Ixnovia.Company.Datev.Rewe.Writer.Properties;
using System.IO;

namespace Ixnovia.Company.Datev.Rewe.Writer
{
    public abstract class FileWriterAbstract

    {
        #region private protected constants
        private const string DatevCSVPrefix = "EXTF";
        #endregion

        #region private protected methods to override    
        protected abstract void InitCSVModelMappings();
        #endregion

        #region private protected properties
        private protected List<CSVModelMapping> CSVModelMappings { get; set; } = new List<CSVModelMapping>();
        #endregion

        #region constructor
        protected FileWriterAbstract()
        {
            InitCSVModelMappings();
        }
        #endregion

        #region private methods
        private List<CSVFieldInfo> GetCSVFieldInfos(List<CSVModelMapping> cSVModelMappings, CSVFormatVersionNumber cSVFormatVersionNumber)
        {
            List<CSVFieldInfo> cSVFieldInfos = new List<CSVFieldInfo>();

            List<CSVModelMapping> cSVMappings = cSVModelMappings
                .Where(c => c.FieldVersionInfos.Any(v => v.CSVFormatVersion == cSVFormatVersionNumber)).ToList();

            FieldVersionInfo fieldVersionInfo;
            CSVFieldInfo cSVFieldInfo;
            foreach (CSVModelMapping cSVModelMapping in cSVMappings)
            {
                fieldVersionInfo = cSVModelMapping.FieldVersionInfos.Where(f => f.CSVFormatVersion == cSVFormatVersionNumber).First();
                cSVFieldInfo = new CSVFieldInfo()
                {
                    CSVFieldName = cSVModelMapping.CSVFieldName,
                    ModelPropertyName = cSVModelMapping.ModelPropertyName,
                    HeaderPosition = fieldVersionInfo.HeaderPosition,
                    CSVFieldType = fieldVersionInfo.CSVFieldType,
                    IsNotSupported = cSVModelMapping.IsNotSupported,
                    MustBeSupportedByMethod = cSVModelMapping.MustBeSupportedByMethod
                };
                cSVFieldInfos.Add(cSVFieldInfo);
            }

            //order by HeaderPosition
            cSVFieldInfos = cSVFieldInfos
                .OrderBy(h => h.HeaderPosition).ToList();

            CheckCSVFieldInfosForCompleteness(cSVFieldInfos);

            return cSVFieldInfos;
        }
        #endregion

        #region internal methods
        internal void AddFieldVersionInfo(CSVModelMapping cSVModelMapping, CSVFormatVersionNumber cSVFormatVersion, int headerPosition)
        {
            AddFieldVersionInfo(cSVModelMapping, cSVFormatVersion, headerPosition, DatevCSVFieldType.Text);
        }

        internal void AddFieldVersionInfo(CSVModelMapping cSVModelMapping, CSVFormatVersionNumber cSVFormatVersion, int headerPosition, DatevCSVFieldType cSVFieldType)
        {
            FieldVersionInfo fieldVersionInfo = new FieldVersionInfo()
            {
                CSVFormatVersion = cSVFormatVersion,
                HeaderPosition = headerPosition,
                CSVFieldType = cSVFieldType
            };
            cSVModelMapping.FieldVersionInfos.Add(fieldVersionInfo);
        }

        /// <summary>
        /// Adds mappings for pairs of info type and info content fields that are handled by method,
        /// starting at the given header position.
        /// </summary>
        protected void AddCSVInfoFieldMappings(int startPosition, int count, string typePrefix, string contentPrefix, string modelPropertyName, CSVFormatVersionNumber datevCSVFormatVersion)
        {
            //init headerPosition of fields
            int headerPosition = startPosition - 1;

            //perform mapping for all items
            for (int n = 1; n <= count; n++)
            {
                headerPosition++;
                string InfoType = typePrefix + n.ToString();
                CSVModelMapping cSVModelMappingInfoType = null;
                cSVModelMappingInfoType = (from m in CSVModelMappings.Cast<CSVModelMapping>()
                                           where m.CSVFieldName == InfoType
                                           select m).FirstOrDefault();
                if (cSVModelMappingInfoType == null)
                {
                    cSVModelMappingInfoType = new CSVModelMapping(cSVFieldName: InfoType, modelPropertyName: modelPropertyName);
                    cSVModelMappingInfoType.MustBeSupportedByMethod = true;
                    CSVModelMappings.Add(cSVModelMappingInfoType);
                }
                AddFieldVersionInfo(cSVModelMapping: cSVModelMappingInfoType, cSVFormatVersion: datevCSVFormatVersion, headerPosition: headerPosition);

                headerPosition++;
                string InfoContent = contentPrefix + n.ToString();
                CSVModelMapping cSVModelMappingInfoContent = null;
                cSVModelMappingInfoContent = (from m in CSVModelMappings.Cast<CSVModelMapping>()
                                              where m.CSVFieldName == InfoContent
                                              select m).FirstOrDefault();
                if (cSVModelMappingInfoContent == null)
                {
                    cSVModelMappingInfoContent = new CSVModelMapping(cSVFieldName: InfoContent, modelPropertyName: modelPropertyName);
                    cSVModelMappingInfoContent.MustBeSupportedByMethod = true;
                    CSVModelMappings.Add(cSVModelMappingInfoContent);
                }
                AddFieldVersionInfo(cSVModelMapping: cSVModelMappingInfoContent, cSVFormatVersion: datevCSVFormatVersion, headerPosition: headerPosition);
            }
        }

        /// <summary>
        /// Returns the first header line of a Datev-CSV-file.
        /// </summary>

        protected string GetHeaderLine1(FileHeader fileHeader)
        {
            string headerLine1 = "";

            // find out if forAccountingRecordFile. this parameter is handed over to get all writing fields!
            bool forAccountingRecordFile = false;
            if (fileHeader.DateFrom != null || fileHeader.DateTo != null)
            {
                forAccountingRecordFile = true;
            }

            List<string> TheHeaderLine1Fields = GetHeaderLine1Fields(fileHeader, forAccountingRecordFile);
            for (int i = 0; i <= TheHeaderLine1Fields.Count - 1; i++)
            {
                if (i > 0)
                {
                    headerLine1 += ";";
                }
                headerLine1 += TheHeaderLine1Fields[i];
            }
            return headerLine1;
        }

        /// <summary>
        /// Returns the single fields for the first header line of a Rewe Datev-CSV-record as a list.
        /// For more information on the fields see GetHeaderLine1.
        /// </summary>
        protected List<string> GetHeaderLine1Fields(FileHeader fileHeader, bool forAccountingRecordFile)
        {
            //convert DataCategoryID to Datev format name
            string DatevFormatName = "";
            switch (fileHeader.DataCategoryID)
            {
                case DataCategoryID.AccountingSequence:
                    DatevFormatName = "Buchungsstapel";
                    break;
                case DataCategoryID.AccountsDescriptions:
                    DatevFormatName = "Kontenbeschriftungen";
                    break;
                case DataCategoryID.Businesspartners:
                    DatevFormatName = "Debitoren/Kreditoren";
                    break;
                default:
                    throw new ApplicationException("Unhandled Mapping DataCategoryID " + fileHeader.DataCategoryID.ToString() + " to Datev-Formatname.");
            }

            List<string> TheHeaderLine1Fields = new List<string>
            {
                GetCSVValue(DatevCSVPrefix, DatevCSVFieldType.Text),
                GetEnumDescription(fileHeader.CSVFormatVersionNumber),
                Convert.ToInt32(fileHeader.DataCategoryID).ToString(),
                GetCSVValue(DatevFormatName, DatevCSVFieldType.Text),
                fileHeader.FormatVersion.ToString(),
                System.DateTime.Now.ToString("yyyyMMddHHmmssfff"),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(fileHeader.Origin, DatevCSVFieldType.Text),
                GetCSVValue(fileHeader.ExportedBy, DatevCSVFieldType.Text),
                GetCSVValue(null, DatevCSVFieldType.Text),
                GetCSVValue(fileHeader.AdvisorNumber, DatevCSVFieldType.Number),
                GetCSVValue(fileHeader.ClientNumber, DatevCSVFieldType.Number),
                GetCSVValue(fileHeader.FiscalYearBegin, DatevCSVFieldType.HeaderDate),
                GetCSVValue(fileHeader.LedgerAccountsLength, DatevCSVFieldType.Number),
                GetCSVValue(forAccountingRecordFile ? fileHeader.DateFrom : null, DatevCSVFieldType.HeaderDate),
                GetCSVValue(forAccountingRecordFile ? fileHeader.DateTo : null, DatevCSVFieldType.HeaderDate),
                GetCSVValue(forAccountingRecordFile ? fileHeader.Description : null, DatevCSVFieldType.Text),
                GetCSVValue(null, DatevCSVFieldType.Text),
                GetCSVValue(forAccountingRecordFile ? fileHeader.AccountingTransactionType : null, DatevCSVFieldType.Number),
                GetCSVValue(forAccountingRecordFile ? fileHeader.AccountingPurpose : null, DatevCSVFieldType.Number),
                GetCSVValue(forAccountingRecordFile ? fileHeader.Comitted : null, DatevCSVFieldType.Number),
                GetCSVValue(forAccountingRecordFile ? fileHeader.CurrencyCode : null, DatevCSVFieldType.Text),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(null, DatevCSVFieldType.Text),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(null, DatevCSVFieldType.Text),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(null, DatevCSVFieldType.Number),
                GetCSVValue(null, DatevCSVFieldType.Text),
                GetCSVValue(forAccountingRecordFile ? fileHeader.ApplicationInformation : null, DatevCSVFieldType.Text)
            };
            return TheHeaderLine1Fields;
        }

        private protected string GetHeaderLine2(List<CSVFieldInfo> cSVFieldInfos)
        {
            StringBuilder sb = new StringBuilder();

            for (int i = 0; i <= cSVFieldInfos.Count - 1; i++)
            {
                CSVFieldInfo cSVFieldInfo = cSVFieldInfos[i];

                if (i > 0)
                {
                    sb.Append(";");
                }
                sb.Append(cSVFieldInfo.CSVFieldName);
            }
            return sb.ToString();
        }

        /// <summary>
        /// Returns a list of csv-lines to the given list of model objects.
        /// </summary>
        internal List<string> GetCSVLines<T>(List<CSVFieldInfo> cSVFieldInfos, List<T> itemsToWrite)
        {
            List<string> lines = new List<string>();

            foreach (T itemToWrite in itemsToWrite)
            {
                StringBuilder sbCSVLine = new StringBuilder();
                for (int c = 0; c <= cSVFieldInfos.Count - 1; c++)
                {
                    CSVFieldInfo cSVFieldInfo = cSVFieldInfos[c];

                    bool valueMetFieldInfo = false;

                    string CSVValue = "";
                    if (cSVFieldInfo.IsNotSupported && cSVFieldInfo.ModelPropertyName.Trim().Length == 0)
                    {
                        CSVValue = GetCSVValue(null, cSVFieldInfo.CSVFieldType);
                        valueMetFieldInfo = true;
                    }

                    if (cSVFieldInfo.MustBeSupportedByMethod)
                    {
                        // do not use GetPropertyValue here => call an overridan method to get the CSVValue directly
                        CSVValue = HandlePropertyByMethod(cSVFieldInfo, itemToWrite);
                        valueMetFieldInfo = true;
                    }

                    // if cSVFieldInfo.IsNotSupported = false, then it is handled in GetPropertyValue
                    if (!valueMetFieldInfo)
                    {
                        if(cSVFieldInfo.ModelPropertyName.Trim().Length == 0)
                        {
                            throw new ApplicationException(string.Format(Resources.errModelProperytNotMapped, cSVFieldInfo.CSVFieldName));
                        }

                        object propertyValue = GetPropertyValue(itemToWrite, cSVFieldInfo.ModelPropertyName);

                        if (cSVFieldInfo.IsNotSupported)
                        {
                            //check if propertyValue is not null
                            if (propertyValue != null)
                            {
                                throw new ApplicationException(string.Format(Resources.errNotSupportedPropertyIsNotNull, cSVFieldInfo.ModelPropertyName));
                            }
                        }

                        CSVValue = GetCSVValue(propertyValue, cSVFieldInfo.CSVFieldType);
                        valueMetFieldInfo = true;
                    }

                    if (!valueMetFieldInfo)
                    {
                        throw new ApplicationException(string.Format(Resources.errUnhandledCSVFieldInfo, cSVFieldInfo.CSVFieldName));
                    }

                    if (c > 0 && c < cSVFieldInfos.Count)
                    {
                        sbCSVLine.Append(";");
                    }
                    sbCSVLine.Append(CSVValue);
                }
                lines.Add(sbCSVLine.ToString());
            }
            return lines;
        }

        /// <summary>
        /// Override this method if a model object needs to handle a CSV field not only by property-only mapping of the model object.
        /// </summary>
        private protected virtual string HandlePropertyByMethod(CSVFieldInfo cSVFieldInfo, object propertyToHandle)
        {
            throw new ArgumentException(Ixnovia.Company.Datev.Rewe.Writer.Properties.Resources.errMethodMustBeOverriden);
        }

        /// <summary>
        /// Returns the matching Item of the list of subitems and tries to convert the CSVFormat.
        /// Thereby the list can be shorter than the Conditional Fields! (this does not apply to the list of
        /// AllocationBooking which can contain up to 4 items and then the list cannot be shorter than 4 items!)
        /// </summary>
        private protected string GetListItemCSVValue<T>(List<T> list, CSVFieldInfo cSVFieldInfo)
        {
            string CSVValue = "";

            //get fieldNo 
            int? fieldNo = GetEndingNumber(cSVFieldInfo.CSVFieldName);
            if (fieldNo == null || fieldNo <= 0)
            {
                throw new ApplicationException(string.Format(Resources.errFieldInfoNoCouldNotBeExtracted,
                    cSVFieldInfo.CSVFieldName));

            }
            // subtract 1, because list is 0-basd! 
            Int32 index = Convert.ToInt32(fieldNo) - 1;
            if (list.Count - 1 >= index)
            {
                //get subitem
                CSVValue = GetCSVValue(list[index], cSVFieldInfo.CSVFieldType);
            }
            else
            {
                //fill with empty values
                CSVValue = GetCSVValue(null, cSVFieldInfo.CSVFieldType);
            }
            return CSVValue;
        }

        internal int WriteFile<T>(string path, string fileName, FileHeader fileHeader, List<CSVModelMapping> cSVModelMappings, List<T> itemsToWrite)
        {
            int linesWritten = -1;

            // Perform some testing and validations on the parsed data
            if (!fileName.StartsWith(DatevCSVPrefix))
            {
                throw new ArgumentException(string.Format(Resources.errInvalidFileNamePrefix, DatevCSVPrefix));
            }
            if (itemsToWrite == null || itemsToWrite.Count == 0)
            {
                throw new ArgumentException(Resources.errNoAccountingRecords);
            }

            string headerLine1 = GetHeaderLine1(fileHeader);

            List<CSVFieldInfo> cSVFieldInfos = GetCSVFieldInfos(cSVModelMappings, fileHeader.CSVFormatVersionNumber);
            string headerLine2 = GetHeaderLine2(cSVFieldInfos);

            List<string> dataLines = GetCSVLines(cSVFieldInfos, itemsToWrite);

            //write file
            string pathFilename = path + "\\" + fileName;

            //ANSI https://www.datev.de/web/de/m/ueber-datev/partnerprogramm/schnittstellen/schnittstellenbeschreibungen-in-datev-format/csv-format/
#if !NETFRAMEWORK
            System.Text.Encoding.RegisterProvider(System.Text.CodePagesEncodingProvider.Instance);
#endif
            using (StreamWriter streamWriter = new StreamWriter(pathFilename, false, Encoding.GetEncoding(1252)))
            {
                streamWriter.WriteLine(headerLine1);
                streamWriter.WriteLine(headerLine2);

                foreach (string dataLine in dataLines)
                {
                    streamWriter.WriteLine(dataLine);
                }
                linesWritten = dataLines.Count;
            }
            return linesWritten;
        }
        #endregion

        #region internal helper methods
        /// <summary>
        /// Returns a valid Datev CSV value from a given property value to the given Datev CSV field type.
        /// </summary>
        internal string GetCSVValue(object value, DatevCSVFieldType datevCSVFieldType)
        {
            string CSVValue = "";
            if (value != null)
            {
                switch (datevCSVFieldType)
                {
                    case DatevCSVFieldType.Text:
                        CSVValue = value.ToString().Trim();
                        break;
                    case DatevCSVFieldType.Number:
                        CSVValue = Convert.ToInt32(value).ToString().Trim();
                        break;
                    case DatevCSVFieldType.Decimal_2DPs:
                        decimal number = Convert.ToDecimal(value);
                        CSVValue = number.ToString("0.00");
                        break;
                    case DatevCSVFieldType.Decimal_4DPs:
                        decimal number4D = Convert.ToDecimal(value);
                        CSVValue = number4D.ToString("0.0000");
                        break;
                    case DatevCSVFieldType.Decimal_6DPs:
                        decimal number6D = Convert.ToDecimal(value);
                        CSVValue = number6D.ToString("0.000000");
                        break;
                    case DatevCSVFieldType.Date:
                        System.DateTime dateTime = Convert.ToDateTime(value);
                        CSVValue = dateTime.ToString("ddMMyyyy");
                        break;
                    case DatevCSVFieldType.HeaderDate:
                        System.DateTime headerDate = Convert.ToDateTime(value);
                        CSVValue = headerDate.ToString("yyyyMMdd");
                        break;
                    case DatevCSVFieldType.BookingDate:
                        System.DateTime bookingDate = Convert.ToDateTime(value);
                        CSVValue = bookingDate.ToString("ddMM");
                        break;
                    case DatevCSVFieldType.Boolean:
                        bool valueIsTrue = Convert.ToBoolean(value);
                        CSVValue = "0";
                        if (valueIsTrue)
                        {
                            CSVValue = "1";
                        }
                        break;

                    default:
                        break;
                }
            }

            //always add quotes to string values only - value is always intialized to ""
            if (datevCSVFieldType == DatevCSVFieldType.Text)
            {
                //double embedded quotes; a pair the caller doubled already (document link BEDI ""guid"") stays a pair
                CSVValue = "\"" + Regex.Replace(CSVValue, "\"\"?", "\"\"") + "\"";
            }
            return CSVValue;
        }

        internal static object GetPropertyValue(object @object, string propertyName)
        {
            object value = null;

            PropertyInfo propertyInfo = @object.GetType().GetProperty(propertyName);
            if (propertyInfo != null)
            {
                value = propertyInfo.GetValue(@object);
            }
            else
            {
                throw new ArgumentException("Property " + propertyName + " does not exist!");
            }
            return value;
        }

        internal string GetEnumDescription(Enum value)
        {
            string DescriptionString = "";
            FieldInfo fi = value.GetType().GetField(value.ToString());
            DescriptionAttribute[] descriptionAttributes = (DescriptionAttribute[])fi.GetCustomAttributes(typeof(DescriptionAttribute), false);
            if (descriptionAttributes != null && descriptionAttributes.Length > 0)
                DescriptionString = descriptionAttributes[0].Description;

            return (DescriptionString);
        }

        /// <summary>
        /// Returns the last number contained in a Datev-CSV field name, or null if there is none.
        /// </summary>
        internal int? GetEndingNumber(string value)
        {
            int? endingNumber = null;

            Regex getEndingNumberRegex = new Regex("[0-9]+", RegexOptions.RightToLeft);
            Match m = getEndingNumberRegex.Match(value);
            if (m.Success)
            {
                endingNumber = Convert.ToInt32(m.Value);
            }
            return endingNumber;
        }
        #endregion

        #region private protected helper methods
        /// <summary>
        /// Checks if all fields are valid and consistent for a Datev-CSV-file
        /// </summary>
        private protected virtual void Validate(FileHeader fileHeader, bool validateDateRange)
        {
            if (fileHeader.AdvisorNumber == 0)
            {
                throw new ArgumentException(Resources.errAdvisorNoMissing);
            }
            if (fileHeader.ClientNumber == 0)
            {
                throw new ArgumentException(Resources.errClientNoMissing);
            }

            if (validateDateRange)
            {
                // IMPORTANT This must be a flagparameter! Don't call  forAccountingRecordFile, there are other child  classes deriving from FileWriter
                if (fileHeader.AccountingTransactionType == null)
                {
                    throw new ArgumentException(Resources.errAccountingTransactionTypeMissing);
                }
                if (fileHeader.Comitted == null)
                {
                    throw new ArgumentException(Resources.errCommittedMissing);
                }
                if (fileHeader.DateFrom == null)
                {
                    throw new ArgumentException(Resources.errDateFromMissing);
                }
                if (fileHeader.DateTo == null)
                {
                    throw new ArgumentException(Resources.errDateToMissing);
                }
                if (fileHeader.DateFrom > fileHeader.DateTo)
                {
                    throw new ArgumentException(Resources.errDateFromBehindDateTo);
                }
                if (Convert.ToDateTime(fileHeader.DateFrom).Year != Convert.ToDateTime(fileHeader.DateTo).Year)
                {
                    throw new ArgumentException(Resources.errDateFromAndDateToNotInTheSameYear);
                }
            }
        }

        private void CheckCSVFieldInfosForCompleteness(List<CSVFieldInfo> cSVFieldInfos)
        {
            for (int position = 0; position <= cSVFieldInfos.Count - 2; position++)
            {
                int headerPosition1 = cSVFieldInfos[position].HeaderPosition;
                int headerPosition2 = cSVFieldInfos[position + 1].HeaderPosition;
                if (headerPosition1 + 1 != headerPosition2)
                {
                    throw new ApplicationException(string.Format(Resources.errCSVFieldInfosIncomplete, headerPosition1.ToString()));
                }
            }
        }
        #endregion
    }
}
