// Stands in for the item and attachment classes of the EWS Managed API (Microsoft.Exchange.WebServices.Data):
// a mail is an .eml file in a folder of the local mailbox folder (see ExchangeService.cs), read with MimeKit.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using MimeKit;

namespace Microsoft.Exchange.WebServices.Data
{
    public class PropertyDefinition
    {
        internal PropertyDefinition() { }
    }

    public static class ItemSchema
    {
        public static readonly PropertyDefinition Attachments = new PropertyDefinition();
    }

    public class PropertySet
    {
        public PropertySet(params PropertyDefinition[] additionalProperties)
        {
            Properties = additionalProperties.ToList();
        }

        internal List<PropertyDefinition> Properties { get; }
    }

    public class Item
    {
        internal Item(ExchangeService service, string path)
        {
            Service = service;
            FilePath = path;
            MimeMessage message = MimeMessage.Load(path);
            Subject = message.Subject ?? "";
            HasAttachments = message.Attachments.Any();
        }

        internal ExchangeService Service { get; }

        internal string FilePath { get; private set; }

        public string Subject { get; }

        public bool HasAttachments { get; }

        /// <summary>Moves the mail into the folder; returns the mail at its new place.</summary>
        public Item Move(FolderId destinationFolderId)
        {
            if (destinationFolderId == null) throw new ArgumentNullException(nameof(destinationFolderId));
            string target = Service.ResolveFolder(destinationFolderId);
            string name = Path.GetFileNameWithoutExtension(FilePath);
            string destination = Path.Combine(target, name + ".eml");
            for (int i = 1; File.Exists(destination); i++)
                destination = Path.Combine(target, $"{name}_{i}.eml");
            File.Move(FilePath, destination);
            FilePath = destination;
            return this;
        }
    }

    public class EmailMessage : Item
    {
        internal EmailMessage(ExchangeService service, string path) : base(service, path) { }

        /// <summary>The attachments; filled by Load with ItemSchema.Attachments, as on the server.</summary>
        public AttachmentCollection Attachments { get; } = new AttachmentCollection();

        public void Load(PropertySet propertySet)
        {
            if (!File.Exists(FilePath)) throw new ServiceRequestException("The specified object was not found in the store.");
            if (propertySet == null || !propertySet.Properties.Contains(ItemSchema.Attachments)) return;
            MimeMessage message = MimeMessage.Load(FilePath);
            Attachments.Clear();
            foreach (MimeEntity entity in message.Attachments)
            {
                if (entity is MimePart part)
                    Attachments.Add(new FileAttachment(part));
                else if (entity is MessagePart attached)
                    Attachments.Add(new ItemAttachment(attached.Message?.Subject ?? ""));
            }
        }
    }

    public class AttachmentCollection : List<Attachment> { }

    public abstract class Attachment
    {
        public string Name { get; protected set; }
    }

    /// <summary>An attached mail; its content is not offered as a file.</summary>
    public class ItemAttachment : Attachment
    {
        internal ItemAttachment(string name) { Name = name; }
    }

    public class FileAttachment : Attachment
    {
        private readonly MimePart _part;

        internal FileAttachment(MimePart part)
        {
            _part = part;
            Name = part.FileName ?? "";
        }

        /// <summary>Writes the decoded attachment to the file.</summary>
        public void Load(string fileName)
        {
            using (FileStream stream = File.Create(fileName))
                _part.Content.DecodeTo(stream);
        }
    }
}
