/*
 * Scans the archive folder and all its subfolders for metadata files of type T, named like the
 * archive's ArchiveMetadata_<type>_<mandate>_<version>.csv. It reads the format version from each
 * name and hands files of version 18.8.1 to a per-version update step. The constructor only checks
 * that the folder exists. Update does the work and throws on any name whose version cannot be
 * located.
 */
using Ixnovia.Framework.Archive.Properties;
using System;
using System.IO;

namespace Ixnovia.Framework.Archive.ImportArchive
{
    public class FileSystemImportArchiveUpdater<T>
    {
        private string _archivePath;


        public FileSystemImportArchiveUpdater(string archivePath)
        {
            _archivePath = archivePath;

            if (!Directory.Exists(_archivePath))
            {
                throw new DirectoryNotFoundException(string.Format(Resources.errArchivePathNotFound, _archivePath));
            }
        }

        public void Update()
        {
            //Ordner durchsuchen, Dateien finden: ArchiveMetadata_<Voucher>_<Mandant>_<Version>.csv
            //  Zu jeder Datei wird die entsprechende Update-Funktion angesteuert (z.B. UpdateArchiveMetadata_18_8_1)
            string filter = "ArchiveMetadata_" + typeof(T).Name + "_*.csv";
            var metadataFiles = Directory.EnumerateFiles(_archivePath, filter, SearchOption.AllDirectories);

            foreach (var file in metadataFiles)
            {
                // The version starts after the last underscore, so a mandate that contains
                // underscores still yields the right version. Positions are measured in the full
                // path from the enumeration, not the bare file name.
                int iStartFormatVersion = file.LastIndexOf("_");

                if(iStartFormatVersion < 15)
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidArchiveFilename, file));
                }

                int iEndFormatVersion = file.IndexOf(".csv", StringComparison.InvariantCultureIgnoreCase);
                if(iEndFormatVersion < 16 || !(iEndFormatVersion > iStartFormatVersion))
                {
                    throw new ApplicationException(string.Format(Resources.errInvalidArchiveFilename, file));
                }

                // For ...\ArchiveMetadata_Voucher_M1_18.8.1.csv, the text between the last
                // underscore and .csv gives 18.8.1.
                string formatVersion = file.Substring(iStartFormatVersion + 1, iEndFormatVersion - iStartFormatVersion - 1);

                // All other versions are skipped without change.
                if (formatVersion == "18.8.1") UpdateArchiveMetadata_18_8_1(file);
            }
        }

        #region Methode(n): Update Archive Metadata


        private void UpdateArchiveMetadata_18_8_1(string archiveFilename)
        {
        }
        #endregion

        #region Methode(n): Update Voucher Metadata

        private void UpdateVoucherMetadata_18_8_1(string archiveFilename)
        {
        }
        #endregion
    }
}
