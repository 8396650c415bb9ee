using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using Microsoft.VisualBasic.FileIO;
using System.IO.Compression;
using Ixnovia.Framework.Archive.Properties;

namespace Ixnovia.Framework.Archive
{
    /// <summary>
    /// Filesystem based implementation of the IImportArchive interface
    /// </summary>
    /// <typeparam name="T">Type of the voucher metadata objects. Has to be inherited from the abstract ImportArchiveVoucherMetadataBase class</typeparam>
    public class FileSystemImportArchive<T> : IImportArchive<T>
        where T : ImportArchiveVoucherMetadataBase, new()
    {
        private const string FORMAT_VERSION = "18.11.1";

        private const string DATE_TIME_FORMAT = "yyyy-MM-ddTHH:mm:ss.ffffff";

        private string _lastArchiveId = "";
        private string _archivePath;
        private List<ImportArchiveElementMetadata> _metadata;
        private string _archiveMetadataFileName;
        private string _metadataHeaderLine;
        private string _mandate;
        private string[] _lastVoucherHeader;

        //Contains all supported property types, the following rules apply:
        //- only string, DateTime, decimal, int and Int64 are supported
        private string[] SUPPORTED_DATA_TYPES = new[]
        {
            typeof(string).FullName,
            typeof(DateTime).FullName,
            typeof(decimal).FullName,
            typeof(int).FullName,
            typeof(long).FullName
        };

        private string[] METADATA_HEADER = new[]
        {
            "ArchiveId",
            "ArchiveDate",
            "FileName",
            "IsFolder",
            "State",
            "VoucherCount",
            "VoucherDateFrom",
            "VoucherDateTo",
            "Comment"
        };

        private string VOUCHER_METADATA_ID_FIELD = "Id";

        #region Constructor
        /// <summary>
        /// Prepares the archive for running. If a metadata file already exits, the metadata file is read.
        /// If it does not exist, a new file is created
        /// </summary>
        /// <param name="archivePath">Path to the root directory of the archive</param>
        /// <param name="mandate">Name of the mandate</param>
        public FileSystemImportArchive(string archivePath, string mandate)
        {
            _archivePath = archivePath;
            _mandate = (mandate ?? "").Trim();
            _metadataHeaderLine = ArrayToCsv(METADATA_HEADER);

            if (string.IsNullOrEmpty(_mandate))
            {
                throw new ApplicationException(Resources.errMandateEmpty);
            }

            if (!Directory.Exists(_archivePath))
            {
                throw new DirectoryNotFoundException(string.Format(Resources.errArchivePathNotFound, _archivePath));
            }

            _archiveMetadataFileName = Path.Combine(_archivePath, GetArchiveMetadataFilename(FORMAT_VERSION));

            if (File.Exists(_archiveMetadataFileName))
            {
                _metadata = ReadMetadataFile();
            }
            else
            {
                if (Directory.EnumerateFiles(_archivePath, GetArchiveMetadataFilename("*")).Any())
                {
                    throw new ApplicationException(Resources.errArchivePathAlreadyUsed);
                }
                CreateMetadataFile();
                _metadata = new List<ImportArchiveElementMetadata>();
            }
        }
        #endregion

        #region Public Implementation
        /// <summary>
        /// Adds voucher metadata to the archive.
        /// New vouchers will be appended. If a voucher with the same id exists for the archive element, it will be replaced 
        /// </summary>
        /// <param name="archiveElementId">Archive element to add the metadata to</param>
        /// <param name="metadata">Voucher metadata</param>
        public void AddVoucherMetadata(string archiveElementId, T metadata)
        {
            string voucherId = metadata.Id;
            string metadataFilePath = Path.Combine(_archivePath, archiveElementId + ".csv");

            if (File.Exists(metadataFilePath))
            {
                var currentMetadata = GetVoucherMetadata(archiveElementId);
                if (currentMetadata.ContainsKey(voucherId))
                {
                    //Replace existing metadata
                    currentMetadata[voucherId] = metadata;
                    var header = ReadHeader(metadataFilePath);
                    var newMeta = new StringBuilder();
                    newMeta.AppendLine(ArrayToCsv(header));
                    foreach (var voucher in currentMetadata)
                    {
                        newMeta.AppendLine(ArrayToCsv(VoucherDataToArray(header, voucher.Value)));
                    }
                    File.WriteAllText(metadataFilePath, newMeta.ToString());
                }
                else
                {
                    //Add metadata
                    //Do not use an object directly because the property order may differ from the file
                    var headerFromFile = ReadHeader(metadataFilePath);
                    var metaLine = ArrayToCsv(VoucherDataToArray(headerFromFile, metadata));
                    File.AppendAllText(metadataFilePath, metaLine + Environment.NewLine);
                }
            }
            else
            {
                var header = CreateVoucherHeader();
                var metaLine = ArrayToCsv(VoucherDataToArray(header, metadata));
                File.WriteAllText(metadataFilePath, ArrayToCsv(header) + Environment.NewLine + metaLine + Environment.NewLine);
            }
        }

        /// <summary>
        /// Adds a file to the archive
        /// </summary>
        /// <param name="filePath">File to add to the archive</param>
        /// <returns>Unique archive element Id </returns>
        public string ArchiveFile(string filePath)
        {
            if(!File.Exists(filePath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFileToArchiveNotFound, filePath));
            }

            var metadata = new ImportArchiveElementMetadata
            {
                ElementId = Guid.NewGuid().ToString(),
                ArchiveDate = DateTime.Now,
                FileName = Path.GetFileName(filePath),
                IsFolder = false,
                State = ImportArchiveElementState.Open,
                VoucherCount = 0,
                VoucherDateFrom = DateTime.MinValue,
                VoucherDateTo = DateTime.MinValue,
                Comment = ""
            };

            string archiveFilePath = Path.Combine(_archivePath, metadata.ElementId + ".arc");

            //The file is zip-compressed and stored in the archive
            using (ZipArchive archive = ZipFile.Open(archiveFilePath, ZipArchiveMode.Create))
            {
                archive.CreateEntryFromFile(filePath, Path.GetFileName(filePath));
            }

            AppendMetadataToFile(metadata);

            _metadata.Add(metadata);

            return metadata.ElementId;
        }

        /// <summary>
        /// Adds a folder and all its contents to the archive
        /// </summary>
        /// <param name="folderPath">Folder to archive</param>
        /// <returns>Unique archive element Id</returns>
        public string ArchiveFolder(string folderPath)
        {
            if (!Directory.Exists(folderPath))
            {
                throw new DirectoryNotFoundException(string.Format(Resources.errFolderToArchiveNotFound, folderPath));
            }

            var metadata = new ImportArchiveElementMetadata
            {
                ElementId = Guid.NewGuid().ToString(),
                ArchiveDate = DateTime.Now,
                FileName = new DirectoryInfo(folderPath).Name,
                IsFolder = true,
                State = ImportArchiveElementState.Open,
                VoucherCount = 0,
                VoucherDateFrom = DateTime.MinValue,
                VoucherDateTo = DateTime.MinValue,
                Comment = ""
            };

            string archiveFilePath = Path.Combine(_archivePath, metadata.ElementId + ".arc");

            ZipFile.CreateFromDirectory(folderPath, archiveFilePath, CompressionLevel.Fastest, false);

            AppendMetadataToFile(metadata);

            _metadata.Add(metadata);

            return metadata.ElementId;
        }

        /// <summary>
        /// Closes an element in the archive. Closed elements cannot be opened or deleted again. 
        /// </summary>
        /// <param name="archiveElementId">Archive element to close</param>
        /// <param name="voucherCount">Number of vouchers in the archive element</param>
        /// <param name="voucherDateFrom">Earliest voucher date in the archive element</param>
        /// <param name="voucherDateTo">Latest voucher date in the archive element</param>
        /// <param name="hasErrors">True if the import of the archive element generated errors</param>
        /// <param name="comment">Comments concerning the import of the archive element</param>
        public void CloseElement(string archiveElementId, int voucherCount, DateTime voucherDateFrom, DateTime voucherDateTo, bool hasErrors, string comment)
        {
            var elementToClose = _metadata.Where(e => e.ElementId == archiveElementId).FirstOrDefault();

            if (elementToClose == null)
            {
                throw new ApplicationException(string.Format(Resources.errInvalidArchiveId, archiveElementId));
            }

            elementToClose.VoucherCount = voucherCount;
            elementToClose.VoucherDateFrom = voucherDateFrom;
            elementToClose.VoucherDateTo = voucherDateTo;
            elementToClose.State = hasErrors ? ImportArchiveElementState.ClosedWithErrors : ImportArchiveElementState.Closed;
            elementToClose.Comment = comment ?? "";

            SaveMetadataFile();
        }

        /// <summary>
        /// Deletes an archive element. Open elements with voucher count 0 can be deleted
        /// </summary>
        /// <param name="archiveElementId">Archive element to delete</param>
        public void DeleteElement(string archiveElementId)
        {
            var elementToDelete = _metadata.Where(e => e.ElementId == archiveElementId).FirstOrDefault();

            if (elementToDelete == null)
            {
                throw new ApplicationException(string.Format(Resources.errInvalidArchiveId, archiveElementId));
            }
            if (elementToDelete.VoucherCount > 0)
            {
                throw new ApplicationException(string.Format(Resources.errCannotDeleteArchiveNotEmpty, archiveElementId));
            }

            _metadata.Remove(elementToDelete);
            SaveMetadataFile();

            string metadataFilePath = Path.Combine(_archivePath, archiveElementId + ".csv");
            if (File.Exists(metadataFilePath))
            {
                File.Delete(metadataFilePath);
            }

            string archiveFilePath = Path.Combine(_archivePath, archiveElementId + ".arc");
            if (File.Exists(archiveFilePath))
            {
                File.Delete(archiveFilePath);
            }
        }

        /// <summary>
        /// Extracts an archived file and places it in the target folder
        /// </summary>
        /// <param name="archiveElementId">Element to extract</param>
        /// <param name="targetPath">Where to put the archived file</param>
        public void ExtractFile(string archiveElementId, string targetPath)
        {
            var archiveElement = _metadata.Where(e => e.ElementId == archiveElementId && !e.IsFolder).FirstOrDefault();

            if (archiveElement == null)
            {
                throw new ApplicationException(string.Format(Resources.errInvalidArchiveId, archiveElementId));
            }

            string archiveFilePath = Path.Combine(_archivePath, archiveElement.ElementId + ".arc");

            if (!File.Exists(archiveFilePath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFileToExtractNotFound, archiveFilePath));
            }

            if (!Directory.Exists(targetPath))
            {
                throw new DirectoryNotFoundException(string.Format(Resources.errFolderToExtractToNotfound, targetPath));
            }

            string extractedFilePath = Path.Combine(targetPath, archiveElement.FileName);

            using (ZipArchive archive = ZipFile.OpenRead(archiveFilePath))
            {
                var archivedFile = archive.Entries.FirstOrDefault();

                if (archivedFile != null)
                {
                   archivedFile.ExtractToFile(Path.Combine(targetPath, archivedFile.FullName));
                }
                else
                {
                    throw new ApplicationException(string.Format(Resources.errArchiveFileInvalid, archiveFilePath));
                }
            }
        }

        /// <summary>
        /// Extracts an archived folder and its contents to a specified destination folder
        /// </summary>
        /// <param name="archiveElementId">Element to extract</param>
        /// <param name="targetPath">Where to put the archived folder</param>
        public void ExtractFolder(string archiveElementId, string targetPath)
        {
            var archiveElement = _metadata.Where(e => e.ElementId == archiveElementId && e.IsFolder).FirstOrDefault();

            if (archiveElement == null)
            {
                throw new ApplicationException(string.Format(Resources.errInvalidArchiveId, archiveElementId));
            }

            string archiveFilePath = Path.Combine(_archivePath, archiveElement.ElementId + ".arc");

            if (!File.Exists(archiveFilePath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFileToExtractNotFound, archiveFilePath));
            }

            if (!Directory.Exists(targetPath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFolderToExtractToNotfound, targetPath));
            }

            ZipFile.ExtractToDirectory(archiveFilePath, targetPath);
        }

        /// <summary>
        /// Extracts a (specific) file from an archived folder
        /// </summary>
        /// <param name="archiveElementId">Element to extract a file from</param>
        /// <param name="fileName">Filename without folder to extract</param>
        /// <param name="targetPath">Where to put the file</param>
        public void ExtractFolderFile(string archiveElementId, string fileName, string targetPath)
        {
            var archiveElement = _metadata.Where(e => e.ElementId == archiveElementId && e.IsFolder).FirstOrDefault();

            if (archiveElement == null)
            {
                throw new ApplicationException(string.Format(Resources.errInvalidArchiveId, archiveElementId));
            }

            string archiveFilePath = Path.Combine(_archivePath, archiveElement.ElementId + ".arc");

            if (!File.Exists(archiveFilePath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFileToExtractNotFound, archiveFilePath));
            }

            if (!Directory.Exists(targetPath))
            {
                throw new FileNotFoundException(string.Format(Resources.errFolderToExtractToNotfound, targetPath));
            }

            using (ZipArchive archive = ZipFile.OpenRead(archiveFilePath))
            {
                var archivedFile = archive.Entries.Where(e => e.FullName.Equals(fileName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault();

                if (archivedFile != null)
                {
                    archivedFile.ExtractToFile(Path.Combine(targetPath, archivedFile.FullName));
                }
                else
                {
                    throw new ApplicationException(string.Format(Resources.errFileToExtractNotFoundInArchivedFolder, fileName, archiveFilePath));
                }
            }
        }

        /// <summary>
        /// Returns the voucher metadata for an archive element for a specific voucher
        /// </summary>
        /// <param name="archiveElementId">Archive element to read metadata from</param>
        /// <param name="voucherId">Voucher id of the voucher to read metadata for</param>
        /// <returns>Metadata object. Null if metadata for voucher id not found.</returns>
        public T GetVoucherMetadata(string archiveElementId, string voucherId)
        {
            var metadata = GetVoucherMetadata(archiveElementId, (e) => e.Id == voucherId);

            if (metadata.Any())
            {
                return metadata[voucherId];
            }

            return null;
        }

        /// <summary>
        /// Returns all voucher metadata for an archive element
        /// </summary>
        /// <param name="archiveElementId">Id of the archive element</param>
        /// <returns>Dictionary of metadata objects. Key found by using the Id property of the metadata object.</returns>
        public Dictionary<string, T> GetVoucherMetadata(string archiveElementId) { return GetVoucherMetadata(archiveElementId, e=>true); }

        /// <summary>
        /// Returns the voucher metadata for an archive element based on a filter expression
        /// </summary>
        /// <param name="archiveElementId">Id of the archive element</param>
        /// <param name="filter">filter expression</param>
        /// <returns>Dictionary of metadata objects. Key found by using the Id property of the metadata object.</returns>
        public Dictionary<string, T> GetVoucherMetadata(string archiveElementId, Predicate<T> filter)
        {
            string metadataFilePath = Path.Combine(_archivePath, archiveElementId + ".csv");

            var metadata = new Dictionary<string, T>();

            if (File.Exists(metadataFilePath))
            {
                using (TextFieldParser parser = new TextFieldParser(metadataFilePath))
                {
                    parser.TextFieldType = FieldType.Delimited;
                    parser.SetDelimiters(";");
                    parser.HasFieldsEnclosedInQuotes = true;
                    parser.TrimWhiteSpace = true;

                    //Header
                    var header = parser.ReadFields();

                    while (!parser.EndOfData)
                    {
                        //Data
                        string[] data = parser.ReadFields();

                        var voucherMetadata = VoucherDataFromArray(header, data);

                        if (filter(voucherMetadata.Value))
                            metadata.Add(voucherMetadata.Key, voucherMetadata.Value);
                    }
                }
            }

            return metadata;
        }

        /// <summary>
        /// Returns all metadata for all items in the archive.
        /// </summary>
        /// <returns>Archive metadata</returns>
        public List<ImportArchiveElementMetadata> GetElements()
        {
            return _metadata;
        }

        /// <summary>
        /// Returns all metadata for all items in the archive based on a filter expression
        /// </summary>
        /// <param name="filter">filter expression</param>
        /// <returns>Archive metadata</returns>
        public List<ImportArchiveElementMetadata> GetElements(Predicate<ImportArchiveElementMetadata> filter)
        {
            return _metadata.Where(e => filter(e)).ToList();
        }

        #endregion

        #region Helper: Archive Metadata
        private void CreateMetadataFile()
        {
            File.WriteAllText(_archiveMetadataFileName, _metadataHeaderLine + Environment.NewLine);
        }

        private void AppendMetadataToFile(ImportArchiveElementMetadata metadata)
        {
            string metaLine = ArchiveMetadataToCsv(metadata);
            File.AppendAllText(_archiveMetadataFileName, metaLine + Environment.NewLine);
        }

        private List<ImportArchiveElementMetadata> ReadMetadataFile()
        {
            var result = new List<ImportArchiveElementMetadata>();

            using (TextFieldParser parser = new TextFieldParser(_archiveMetadataFileName))
            {
                parser.TextFieldType = FieldType.Delimited;
                parser.SetDelimiters(";");
                parser.HasFieldsEnclosedInQuotes = true;
                parser.TrimWhiteSpace = true;

                //Header line
                var header = parser.ReadFields();

                while (!parser.EndOfData)
                {
                    //Data lines
                    string[] fields = parser.ReadFields();

                    result.Add(ArchiveMetadataFromCsv(fields));
                }
            }
            return result;
        }

        private void SaveMetadataFile()
        {
            var lines = new List<string>();
            lines.Add(_metadataHeaderLine);

            foreach(var meta in _metadata)
            {
                lines.Add(ArchiveMetadataToCsv(meta));
            }

            File.WriteAllLines(_archiveMetadataFileName, lines.ToArray());
        }

        private string ArchiveMetadataToCsv(ImportArchiveElementMetadata metadata)
        {
            //ArchiveId,ArchiveDate,FileName,IsFolder,State,VoucherCount,VoucherDateFrom,VoucherDateTo,Comment
            return string.Format("{0};{1};\"{2}\";\"{3}\";{4};{5};{6};{7};\"{8}\"",
                metadata.ElementId,
                metadata.ArchiveDate.ToString(DATE_TIME_FORMAT),
                metadata.FileName,
                metadata.IsFolder ? "true" : "false",
                (int)metadata.State,
                metadata.VoucherCount,
                metadata.VoucherDateFrom.ToString(DATE_TIME_FORMAT),
                metadata.VoucherDateTo.ToString(DATE_TIME_FORMAT),
                metadata.Comment.Replace(Environment.NewLine, " ").Replace("\n"," ").Replace("\r", " ").Replace("\"", "\"\""));
        }

        private ImportArchiveElementMetadata ArchiveMetadataFromCsv(string[] csvFields)
        {
            //ArchiveId, ArchiveDate, FileName, IsFolder, State, VoucherCount, VoucherDateFrom, VoucherDateTo, Comment
            var metadata = new ImportArchiveElementMetadata
            {
                ElementId = csvFields[0],
                ArchiveDate = DateTime.ParseExact(csvFields[1], DATE_TIME_FORMAT, null, DateTimeStyles.None),
                FileName = csvFields[2],
                IsFolder = csvFields[3] == "true",
                State = (ImportArchiveElementState)int.Parse(csvFields[4]),
                VoucherCount = int.Parse(csvFields[5]),
                VoucherDateFrom = DateTime.ParseExact(csvFields[6], DATE_TIME_FORMAT, null, DateTimeStyles.None),
                VoucherDateTo = DateTime.ParseExact(csvFields[7], DATE_TIME_FORMAT, null, DateTimeStyles.None),
                Comment = csvFields[8]
            };

            return metadata;
        }
        #endregion

        #region Helper: Voucher Metadata
        private string[] ReadHeader(string filePath)
        {
            string[] result = null;
            using (TextFieldParser parser = new TextFieldParser(filePath))
            {
                parser.TextFieldType = FieldType.Delimited;
                parser.SetDelimiters(";");
                parser.HasFieldsEnclosedInQuotes = true;
                parser.TrimWhiteSpace = true;
                result = parser.ReadFields();
            }
            return result;
        }


        private KeyValuePair<string, T> VoucherDataFromArray(string[] header, string[] data)
        {
            string voucherId = "";

            //Create output metadata
            var metadata = new T();

            for (int i = 0; i < header.Length; i++)
            {
                //Check whether the header contains the voucher id
                if (header[i] == VOUCHER_METADATA_ID_FIELD)
                {
                    voucherId = data[i];
                }

                //We check for every field whether the requested property exists and whether it supports a valid data type
                var propertyInfo = typeof(T).GetProperty(header[i]);
                
                if (propertyInfo == null)
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidMetadataPropertyMissing, header[i]));
                }

                if (!SUPPORTED_DATA_TYPES.Contains(propertyInfo.PropertyType.FullName))
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidMetadataProperty, propertyInfo.Name));
                }

                //fill the object with the data
                switch (propertyInfo.PropertyType.FullName)
                {
                    case "System.String":
                        propertyInfo.SetValue(metadata, data[i]);
                        break;
                    case "System.DateTime":
                        propertyInfo.SetValue(metadata, DateTime.ParseExact(data[i], DATE_TIME_FORMAT, null, DateTimeStyles.None));
                        break;
                    case "System.Decimal":
                        propertyInfo.SetValue(metadata, decimal.Parse(data[i], NumberFormatInfo.InvariantInfo));
                        break;
                    case "System.Int32":
                        propertyInfo.SetValue(metadata, int.Parse(data[i], NumberFormatInfo.InvariantInfo));
                        break;
                    case "System.Int64":
                        propertyInfo.SetValue(metadata, Int64.Parse(data[i], NumberFormatInfo.InvariantInfo));
                        break;
                }
            }

            return new KeyValuePair<string, T>(voucherId, metadata);
        }

        private string[] VoucherDataToArray(string[] header, T voucher)
        {
            var data = new List<string>();

            foreach(var field in header)
            {
                var propertyInfo = voucher.GetType().GetProperty(field);

                if (propertyInfo == null)
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidMetadataPropertyMissing, field));
                }
                if (!SUPPORTED_DATA_TYPES.Contains(propertyInfo.PropertyType.FullName))
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidMetadataProperty, propertyInfo.Name));
                }

                string sdata = "";

                switch (propertyInfo.PropertyType.FullName)
                {
                    case "System.String":
                        sdata = (string)propertyInfo.GetValue(voucher);
                        break;
                    case "System.DateTime":
                        sdata = ((DateTime)propertyInfo.GetValue(voucher)).ToString(DATE_TIME_FORMAT);
                        break;
                    case "System.Decimal":
                        sdata = ((decimal)propertyInfo.GetValue(voucher)).ToString(CultureInfo.InvariantCulture);
                        break;
                    case "System.Int32":
                        sdata = ((int)propertyInfo.GetValue(voucher)).ToString(CultureInfo.InvariantCulture);
                        break;
                    case "System.Int64":
                        sdata = ((Int64)propertyInfo.GetValue(voucher)).ToString(CultureInfo.InvariantCulture);
                        break;
                    default:
                        sdata = "";
                        break;
                }

                data.Add(sdata);
            }

            return data.ToArray();
        }

        private string[] CreateVoucherHeader()
        {
            var header = new List<string>();
            foreach (var field in typeof(T).GetProperties())
            {
                if (!SUPPORTED_DATA_TYPES.Contains(field.PropertyType.FullName))
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidMetadataProperty, field.Name));
                }
                header.Add(field.Name);
            }
            return header.ToArray();
        }
        #endregion

        #region Helper: Common
        private string ArrayToCsv(string[] data)
        {
            return string.Join(";", data.Select(e => "\"" + (e ?? "").Replace("\"", "\"\"") + "\"").ToArray());
        }

        private string GetArchiveMetadataFilename(string formatVersion)
        {
            return "ArchiveMetadata_" + typeof(T).Name + "_" + _mandate + "_" + formatVersion + ".csv";
        }
        #endregion
    }
}
