// Stands in for the EWS Managed API (Microsoft.Exchange.WebServices.Data, assembly
// Microsoft.Exchange.WebServices), which is not served, and for the Exchange server behind it,
// which cannot be had here. Only the members 005's ExchangeCommunicator calls exist. The "server" is
// a local mailbox folder: the service Url (a file:// URL or a plain path) points at it, each
// subfolder is a mail folder ("Inbox" is the inbox, the folder itself the mailbox root) and each
// .eml file in a folder is one mail, read with MimeKit. If the mailbox folder holds a file
// ".account" with a line "user:password", the credentials must match it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using Microsoft.Exchange.WebServices.Autodiscover;

namespace Microsoft.Exchange.WebServices.Data
{
    public enum ExchangeVersion
    {
        Exchange2013,
        Exchange2013_SP1,
    }

    public enum WellKnownFolderName
    {
        Inbox,
        MsgFolderRoot,
    }

    public enum ItemTraversal
    {
        Shallow,
    }

    public delegate bool AutodiscoverRedirectionUrlValidationCallback(string redirectionUrl);

    /// <summary>A failed request to the mailbox (unreachable, wrong credentials, missing folder).</summary>
    public class ServiceRequestException : Exception
    {
        public ServiceRequestException(string message) : base(message) { }
    }

    public class ExchangeService
    {
        internal const string InboxFolderName = "Inbox";

        /// <summary>The version is that of the server; a mailbox folder has none, so it is not kept.</summary>
        public ExchangeService(ExchangeVersion requestedServerVersion)
        {
        }

        public ICredentials Credentials { get; set; }

        public Uri Url { get; set; }

        /// <summary>Looks the service address up for an e-mail address (see AutodiscoverService).</summary>
        public void AutodiscoverUrl(string emailAddress, AutodiscoverRedirectionUrlValidationCallback validateRedirectionUrlCallback)
        {
            Url = new AutodiscoverService().GetEwsUrl(emailAddress, validateRedirectionUrlCallback);
        }

        public FindItemsResults<Item> FindItems(FolderId parentFolderId, ItemView view)
        {
            string folder = ResolveFolder(parentFolderId);
            List<string> files = Directory.GetFiles(folder, "*.eml").OrderBy(f => f, StringComparer.Ordinal).ToList();
            List<Item> items = files.Take(view.PageSize).Select(f => (Item)new EmailMessage(this, f)).ToList();
            return new FindItemsResults<Item>(items, files.Count);
        }

        /// <summary>The mailbox folder the Url points at, after checking the credentials.</summary>
        internal string MailboxRoot
        {
            get
            {
                if (Url == null)
                    throw new ServiceRequestException("The Url property on the ExchangeService object must be set.");
                if (!Url.IsFile)
                    throw new ServiceRequestException($"The request failed. Unable to connect to the remote server {Url} (the stand-in serves local mailbox folders only).");
                string root = Url.LocalPath;
                if (!Directory.Exists(root))
                    throw new ServiceRequestException($"The request failed. Unable to connect to the remote server: mailbox folder {root} not found.");
                CheckCredentials(root);
                return root;
            }
        }

        private void CheckCredentials(string root)
        {
            string accountFile = Path.Combine(root, ".account");
            if (!File.Exists(accountFile)) return;
            NetworkCredential given = Credentials?.GetCredential(Url, "Basic");
            bool valid = File.ReadAllLines(accountFile)
                .Select(l => l.Split(new[] { ':' }, 2))
                .Any(p => p.Length == 2 && given != null && p[0] == given.UserName && p[1] == given.Password);
            if (!valid)
                throw new ServiceRequestException("The request failed. The remote server returned an error: (401) Unauthorized.");
        }

        internal string ResolveFolder(FolderId folderId)
        {
            string root = MailboxRoot;
            string path;
            if (folderId.FolderName.HasValue)
                path = folderId.FolderName.Value == WellKnownFolderName.Inbox ? Path.Combine(root, InboxFolderName) : root;
            else
                path = Path.Combine(root, folderId.UniqueId);
            if (!Directory.Exists(path))
                throw new ServiceRequestException($"The specified folder could not be found in the store: {folderId}.");
            return path;
        }

        internal string RelativePath(string folder)
        {
            string root = Path.GetFullPath(MailboxRoot).TrimEnd(Path.DirectorySeparatorChar);
            return Path.GetFullPath(folder).Substring(root.Length).TrimStart(Path.DirectorySeparatorChar);
        }
    }

    public class FolderId
    {
        public FolderId(WellKnownFolderName folderName, string mailbox)
        {
            FolderName = folderName;
            Mailbox = mailbox;
        }

        internal FolderId(string uniqueId)
        {
            UniqueId = uniqueId;
        }

        public WellKnownFolderName? FolderName { get; }

        public string Mailbox { get; }

        /// <summary>The folder's path below the mailbox root.</summary>
        public string UniqueId { get; }

        public override string ToString() => FolderName.HasValue ? FolderName.Value.ToString() : UniqueId;
    }

    public abstract class PagedView
    {
        protected PagedView(int pageSize)
        {
            if (pageSize <= 0) throw new ArgumentException("The page size must be at least 1.", nameof(pageSize));
            PageSize = pageSize;
        }

        public int PageSize { get; }
    }

    public class ItemView : PagedView
    {
        public ItemView(int pageSize) : base(pageSize) { }

        public ItemTraversal Traversal { get; set; }
    }

    public class FolderView : PagedView
    {
        public FolderView(int pageSize) : base(pageSize) { }
    }

    public class FindItemsResults<TItem> : IEnumerable<TItem> where TItem : Item
    {
        private readonly List<TItem> Items;

        internal FindItemsResults(List<TItem> items, int totalCount)
        {
            Items = items;
            TotalCount = totalCount;
        }

        /// <summary>All mails of the folder; the results hold the first page of them.</summary>
        public int TotalCount { get; }

        public IEnumerator<TItem> GetEnumerator() => Items.GetEnumerator();

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class FindFoldersResults : IEnumerable<Folder>
    {
        private readonly List<Folder> Folders;

        internal FindFoldersResults(List<Folder> folders)
        {
            Folders = folders;
        }

        public IEnumerator<Folder> GetEnumerator() => Folders.GetEnumerator();

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A mail folder: a subfolder of the mailbox folder.</summary>
    public class Folder
    {
        private readonly ExchangeService _service;

        public Folder(ExchangeService service)
        {
            _service = service ?? throw new ArgumentNullException(nameof(service));
        }

        public string DisplayName { get; set; }

        public FolderId Id { get; private set; }

        private string _path;

        public static Folder Bind(ExchangeService service, FolderId id)
        {
            string path = service.ResolveFolder(id);
            return new Folder(service)
            {
                _path = path,
                Id = id.FolderName == WellKnownFolderName.MsgFolderRoot ? id : new FolderId(service.RelativePath(path)),
                DisplayName = id.FolderName == WellKnownFolderName.MsgFolderRoot ? "" : Path.GetFileName(path),
            };
        }

        public FindFoldersResults FindFolders(FolderView view)
        {
            if (_path == null) throw new InvalidOperationException("This operation can't be performed because this service object doesn't have an Id.");
            List<Folder> folders = Directory.GetDirectories(_path).OrderBy(d => d, StringComparer.Ordinal)
                .Take(view.PageSize)
                .Select(d => new Folder(_service) { _path = d, DisplayName = Path.GetFileName(d), Id = new FolderId(_service.RelativePath(d)) })
                .ToList();
            return new FindFoldersResults(folders);
        }

        /// <summary>Creates the folder below the parent folder.</summary>
        public void Save(FolderId parentFolderId)
        {
            if (string.IsNullOrWhiteSpace(DisplayName)) throw new ServiceRequestException("The folder name is empty.");
            if (DisplayName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0) throw new ServiceRequestException($"The folder name '{DisplayName}' is not valid.");
            string path = Path.Combine(_service.ResolveFolder(parentFolderId), DisplayName);
            if (Directory.Exists(path)) throw new ServiceRequestException($"A folder with the specified name already exists: {DisplayName}.");
            Directory.CreateDirectory(path);
            _path = path;
            Id = new FolderId(_service.RelativePath(path));
        }
    }
}
