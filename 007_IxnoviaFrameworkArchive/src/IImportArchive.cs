/*
 * Contract for an archive that stores files and folders as elements under generated ids. It tracks
 * each element's metadata and lets callers close, delete and extract elements. It also keeps
 * per-element voucher metadata of type T, keyed by voucher id. The id returned by ArchiveFile or
 * ArchiveFolder is the key for every other call.
 */
using System;
using System.Collections.Generic;

namespace Ixnovia.Framework.Archive
{
    public interface IImportArchive<T>
    {
        string ArchiveFile(string filePath);

        string ArchiveFolder(string folderPath);

        void CloseElement(string archiveElementId, int voucherCount, DateTime voucherDateFrom, DateTime voucherDateTo, bool hasErrors, string comment);

        void DeleteElement(string archiveElementId);

        void ExtractFile(string archiveElementId, string targetPath);

        void ExtractFolder(string archiveElementId, string targetPath);

        void ExtractFolderFile(string archiveElementId, string fileName, string targetPath);

        List<ImportArchiveElementMetadata> GetElements();

        List<ImportArchiveElementMetadata> GetElements(Predicate<ImportArchiveElementMetadata> filter);

        void AddVoucherMetadata(string archiveElementId, T metadata);

        /// <summary>
        /// The filesystem implementation returns null when the element has no voucher with that id.
        /// Both overloads below return an empty dictionary when the element has no voucher file.
        /// </summary>
        T GetVoucherMetadata(string archiveElementId, string voucherId);

        Dictionary<string, T> GetVoucherMetadata(string archiveElementId);

        Dictionary<string, T> GetVoucherMetadata(string archiveElementId, Predicate<T> filter);
    }
}
