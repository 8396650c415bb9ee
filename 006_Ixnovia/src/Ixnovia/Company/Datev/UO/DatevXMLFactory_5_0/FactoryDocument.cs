using DatevCore.DatevDocument;
using DatevXMLValidationFailedException = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.DatevXMLFactory.DatevXMLValidationFailedException;
using System;
using System.Collections.Generic;
using System.Data.SqlTypes;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Serialization;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    /// <summary>
    /// Represents the core structure of the xml-document to create.
    /// </summary>
    /// <remarks>
    /// <para>
    /// You need generating information to initialize the instance.
    /// After you set the property Description, ClientName and Repository you can call the method WriteToDatevXML.
    /// This method creates the xml-document you need. The first argument is the working path, the others are your invoice and ledger data.
    /// It copies the file-queue into the destination folder (working path), so that you can zip the whole working path.
    /// </para>
    /// <para>
    /// Attentation: the binary file container is the path to the working path itself!
    /// </para>
    /// </remarks>
    public class FactoryDocument
    {
        #region Inner Classes

        /// <summary>
        /// The Class GeneratingInfo helps you to describe the software which can identified from the Datev-Standard-Software,
        /// after the import of the whole archive.
        /// </summary>
        public class GeneratingInfo
        {
            #region Constants

            const string WEBSITE = "www.ixnovia.de";
            const string NAME = "ixnovia GmbH";

            #endregion Constants

            #region Properties

            /// <summary>
            /// Gets whole generating info.
            /// </summary>
            /// <value>
            /// The whole generating information.
            /// </value>
            internal string WholeGeneratingInfo
            {
                get
                {
                    return $"{NAME} {WEBSITE}";
                }
            }

            /// <summary>
            /// Gets the serial no of the application in the format
            /// 012345 without blank, 6 digits.
            /// </summary>
            /// <value>
            /// The serial no.
            /// </value>
            internal string SerialNo { get; } = "";

            /// <summary>
            /// Gets the version of the application in the format
            /// xx.x.xxx
            /// (x8.4.2260)
            /// </summary>
            /// <value>
            /// The version.
            /// </value>
            internal string Version { get; } = "";

            internal string WholeGeneratingSystemInfo
            {
                get
                {
                    return $"{WEBSITE} {SerialNo} {Version}";
                }
            }

            #endregion Properties

            #region Constructors

            /// <summary>
            /// Initializes a new instance of the <see cref="GeneratingInfo" /> class.
            /// </summary>
            /// <param name="serialNo">The serial no of the application.</param>
            /// <param name="version">The version of the application.</param>
            public GeneratingInfo(string serialNo, string version)
            {
                var serialNoRegEx = new Regex(@"^\d{6}$");
                if (serialNoRegEx.IsMatch(serialNo) == false)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.ArticleNoSizeWrong);
                }

                var versionRegEx = new Regex(@"^\d{2}\.\d{1,2}\.\d{1,3}$");
                if (versionRegEx.IsMatch(version) == false)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.VersionSchemeMessage);
                }
                this.SerialNo = serialNo;
                this.Version = version;
            }
            #endregion Constructors
        }

        /// <summary>
        /// This properties describes the hierarchy levels of the client's binary folders.
        /// The hierarchy level should be described recursively.
        /// The deeper a node is in the hierarchy, the bigger the value is.
        /// Example: File\2014 ->
        /// Root = 1,Child = 2.
        /// Level number from 1 to 99.
        /// </summary>
        public class Level
        {
            #region Properties

            /// <summary>
            /// Gets the ID.
            /// </summary>
            /// <value>
            /// The identifier.
            /// </value>
            internal short ID { get; }

            /// <summary>
            /// Gets the name of the herarchy property.
            /// </summary>
            /// <value>
            /// The name.
            /// </value>
            internal string Name { get; } = "";

            #endregion Properties

            #region Constructors

            /// <summary>
            /// Initializes a new instance of the <see cref="Level"/> class.
            /// </summary>
            /// <param name="iD">The identifier.</param>
            /// <param name="name">The name.</param>
            /// <exception cref="DatevXMLValidationFailedException">The identifier is not between 1 and 99 or the name is empty or longer than 30.</exception>
            public Level(short iD, string name)
            {
                if ((iD < 1) || (iD > 99))
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.HierarchyLevelValueWrongMessage);
                }
                if (name == "" || name.Length > 30)
                {
                    throw new DatevXMLValidationFailedException(Properties.Resources.HierarchyLevelNameWrongMessage);
                }
                ID = iD;
                Name = name;
            }

            #endregion Constructors
        }

        #endregion Inner Classes

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="FactoryDocument"/> class.
        /// </summary>
        /// <param name="generatingInfo">The generating information.</param>
        /// <param name="consultantNo">The consultant no. The Service-No from the Accounting Firm 
        /// specified by DATEV (see also the mandate master data in the client program).  
        /// Format:
        /// Four to seven characters. (1000 to 9999999)</param>
        /// <param name="clientNo">The client no (Datev calls Mandate).</param>
        /// <exception cref="DatevXMLValidationFailedException">The generating information is missing or a number is out of range.</exception>
        public FactoryDocument(GeneratingInfo generatingInfo, int consultantNo, int clientNo)
        {
            if (generatingInfo == null)
            {
                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.NoOriginatorMessage);
            }

            if ((consultantNo < 1000) || consultantNo > 9999999)
            {
                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.DatevConsultantNoWrongMessage);
            }

            if ((clientNo < 0) || (clientNo > 99999))
            {
                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.ClientNoWrongMessage);
            }

            this.GeneratingInfoProperty = generatingInfo;
            this.ConsultantNo = consultantNo;
            this.ClientNo = clientNo;
        }
        #endregion Constructors

        #region Constants

        private const string VERSION = "5.0";

        #endregion Constants

        #region Fields

        private List<Level> _repository;

        private DateTime _date = DateTime.Now;

        private string _description = "";

        private string _clientName = "";

        #endregion Fields

        #region Properties

        internal DateTime CreationDate { get; } = DateTime.Now;

        internal int ConsultantNo { get; } = -1;

        /// <summary>
        /// Gets the client no (Datev calls Mandate).
        /// </summary>
        /// <value>
        /// The mandate no.
        /// </value>
        internal int ClientNo { get; } = -1;

        internal GeneratingInfo GeneratingInfoProperty { get; }

        /// <summary>
        /// Gets or sets the description. Convenience: the name of the archive given from DATEV costumer.
        /// They can see it in the exchange folder.
        /// </summary>
        /// <value>
        /// The description.
        /// </value>
        /// <exception cref="DatevXMLValidationFailedException">value is empty or the length is bigger 255.</exception>
        public string Description
        {
            get
            {
                return _description;
            }
            set
            {
                if (value == "" || value.Length > 255 )
                {
                    throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.ArchiveSizeWrongMessage);
                }
                _description = value;
            }
        }

        /// <summary>
        /// Gets or sets the name of the client in the own system.
        /// </summary>
        /// <value>
        /// The name of the client.
        /// </value>
        /// <exception cref="DatevXMLValidationFailedException">value is empty or the length is bigger 36.</exception>
        public string ClientName
        {
            get
            {
                return _clientName;
            }
            set
            {
                if (value == "" || value.Length > 36)
                {
                    throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.MandateNameSizeWrongMessage);
                }
                _clientName = value;
            }
        }

        /// <summary>
        /// Gets or sets the repository of hierarchy property.
        /// </summary>
        /// <value>
        /// The repository.
        /// </value>
        /// <exception cref="DatevXMLValidationFailedException">value is null or empty</exception>
        public List<Level> Repository
        {
            get
            {
                return _repository;
            }
            set
            {
                if (value == null || value.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.RepositoryListWrongSizeMessage);
                }
                _repository = value;
            }
        }
        #endregion Properties

        #region Methods

        /// <summary>
        /// Writes the list of invoice and ledger documents to the exchange directory.
        /// </summary>
        /// <param name="workingPath">The directory to write the exchange to.</param>
        /// <param name="invoices">The list of documents to write to the exchange file.</param>
        /// <param name="ledgers">The list of ledger documents to write to the exchange file.</param>
        internal void WriteToDatevXML(
            string workingPath,
            List<FactoryInvoice> invoices,
            List<FactoryLedger> ledgers)
        {
            archive archive = null;
            archive = new archive();
            archive.version = VERSION;
            archive.generatingSystem = this.GeneratingInfoProperty.WholeGeneratingSystemInfo;

            archive.header = this.WriteHeaderInfoToDatevXML();

            archive.content = WriteContentDocumentsToDatevXML(invoices, ledgers, workingPath).ToArray();

            if ((workingPath.EndsWith(@"\")) | (workingPath.EndsWith(("/"))))
            {
                workingPath = workingPath.Substring(0, workingPath.Length - 1);
            }

            SerializeToXML(archive, $@"{workingPath}\document.xml");
        }

        /// <summary>
        /// Writes the header information -should be one time for the whole exchange-
        /// to the xml document. 
        /// </summary>
        private header WriteHeaderInfoToDatevXML()
        {
            header header = new header();
            header.date = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, DateTime.Now.Hour, DateTime.Now.Minute, DateTime.Now.Second);

            if (this.Description != "")
            {
                header.description = this.Description;
            }

            if (this.ConsultantNo > -1)
            {
                header.consultantNumber = Convert.ToUInt32(this.ConsultantNo);
                header.consultantNumberSpecified = true;
            }

            if (this.ClientNo > -1)
            {
                header.clientNumber = Convert.ToUInt32(this.ClientNo);
                header.clientNumberSpecified = true;
            }

            if (this.ClientName != "")
            {
                header.clientName = this.ClientName;
            }

            if (this.Repository != null && this.Repository.Count > 0)
            {
                header.repository = WriteRepositoryToDatevXML(this.Repository).ToArray();
            }
            return header;
        }

        /// <summary>
        /// Writes the Client's hierachy levels.
        /// </summary>
        /// <param name="repositories">The hierarchy levels.</param>
        private List<level> WriteRepositoryToDatevXML(List<Level> repositories)
        {
            List<level> levels = new List<level>();
            foreach (var repository in repositories)
            {
                level level = new level();
                level.id = (sbyte)repository.ID;
                level.name = repository.Name;
                levels.Add(level);
            }
            return levels;
        }
        /// <summary>
        /// Writes the content documents to Datev xml.
        /// </summary>
        /// <param name="invoices">The invoices.</param>
        /// <param name="ledgers">The ledgers.</param>
        /// <param name="workingPath">The working path to copy all referenced files to.</param>
        /// <returns></returns>
        private List<document> WriteContentDocumentsToDatevXML(
            List<FactoryInvoice> invoices,
            List<FactoryLedger> ledgers,
            string workingPath)
        {
            List<document> documents = new List<document>();

            if (invoices != null && invoices.Count > 0)
            {
                foreach (var item in invoices)
                {
                    documents.Add(WriteInvoiceDocument(item, workingPath));
                }
            }

            if (ledgers != null && ledgers.Count > 0)
            {
                foreach (var item in ledgers)
                {
                    documents.Add(WriteLedgerDocument(item, workingPath));
                }
            }
            return documents;
        }
        #region Invoices

        /// <summary>
        /// Writes a given invoice to the specified xml.
        /// </summary>
        /// <param name="invoice">The invoice to write to xml structure.</param>
        /// <param name="workingPath">The working path to copy all referenced files to.</param>
        private document WriteInvoiceDocument(FactoryInvoice invoice, string workingPath)
        {
            document invoiceDocument = new document();
            invoiceDocument.type = Convert.ToSByte(invoice.InvoiceTypeProperty);
            if (invoice.ProcessID > -1)
            {
                invoiceDocument.processID = Convert.ToSByte(invoice.ProcessID);
            }

            invoiceDocument.description = invoice.HeaderInfoProperty.InvoiceNo;

            string partyName = "";

            switch (invoice.InvoiceTypeProperty)
            {
                case FactoryInvoice.InvoiceType.Incoming:
                    partyName = invoice.SupplierPartyProperty.Name;
                    break;

                case FactoryInvoice.InvoiceType.Outgoing:
                    partyName = invoice.InvoicePartyProperty.Name;
                    break;

                default:
                    break;
            }

            invoiceDocument.keywords = partyName + " " + invoice.HeaderInfoProperty.InvoiceNo;

            if (invoice.Repository != null && invoice.Repository.Count > 0)
            {
                invoiceDocument.repository = WriteRepositoryToDatevXML(invoice.Repository).ToArray();
            }

            List<extension> extensions = new List<extension>();
            extensions.Add(WriteInvoiceExtension(invoice));

            if (invoice.Files != null && invoice.Files.Count > 0)
            {
                extensions.AddRange(WriteFileExtensions(invoice.Files, workingPath));
            }

            invoiceDocument.extension = extensions.ToArray();

            return invoiceDocument;
        }


        /// <summary>
        /// Writes the invoice extension.
        /// </summary>
        /// <param name="invoice">The invoice to write to the Invoice Extension on Datev xml.</param>
        private Invoice WriteInvoiceExtension(FactoryInvoice invoice)
        {
            Invoice invoiceExtension = new Invoice();
            invoiceExtension.datafile = invoice.XMLFileName;

            InvoiceProperty invoiceProperty = new InvoiceProperty();
            invoiceProperty.key = "InvoiceType";
            switch (invoice.InvoiceTypeProperty)
            {
                case FactoryInvoice.InvoiceType.Incoming:
                    invoiceProperty.value = "Incoming";
                    break;

                case FactoryInvoice.InvoiceType.Outgoing:
                    invoiceProperty.value = "Outgoing";
                    break;
            }

            invoiceExtension.property = invoiceProperty;

            return invoiceExtension;
        }
        #endregion Invoices

        #region Ledgers

        private document WriteLedgerDocument(FactoryLedger ledger, string workingPath)
        {
            document ledgerDocument = new document();

            ledgerDocument.description = $"Kassensätze {ledger.CashLedgerItems[0].VoucherDate.ToString("MMMM yyyy", CultureInfo.CreateSpecificCulture("de-DE"))}";

            var maxDate = ledger.CashLedgerItems.Select(e => e.VoucherDate).Max();
            ledgerDocument.keywords = $"Kassenabschluss {maxDate.ToString("ddMMyyyy")}";

            if (ledger.Repository != null && ledger.Repository.Count > 0)
            {
                ledgerDocument.repository = WriteRepositoryToDatevXML(ledger.Repository).ToArray();
            }

            List<extension> extensions = new List<extension>();
            extensions.Add(WriteLedgerExtension(ledger));

            if (ledger.Files != null && ledger.Files.Count > 0)
            {
                extensions.AddRange(WriteFileExtensions(ledger.Files, workingPath));
            }

            ledgerDocument.extension = extensions.ToArray();
            return ledgerDocument;
        }
        private cashLedger WriteLedgerExtension(FactoryLedger ledger)
        {
            bool accountNoAvailable = false;
            cashLedger ledgerExtension = new cashLedger() { datafile = ledger.XMLFileName };
            List<cashLedgerProperty> ledgerProperties = new List<cashLedgerProperty>();

            cashLedgerProperty period = new cashLedgerProperty();
            period.key = 1;
            period.value = ledger.CashLedgerItems[0].VoucherDate.ToString("yyyy-MM");

            ledgerProperties.Add(period);

            if (ledger.Account > -1)
            {
                cashLedgerProperty account = new cashLedgerProperty();
                account.key = 2;
                account.value = $"{ledger.Account}";

                ledgerProperties.Add(account);
                accountNoAvailable = true;
            }

            if (!accountNoAvailable && ledger.Name != "")
            {
                cashLedgerProperty name = new cashLedgerProperty();
                name.key = 3;
                name.value = ledger.Name;

                ledgerProperties.Add(name);
            }

            ledgerExtension.property = ledgerProperties.ToArray();

            return ledgerExtension;
        }

        #endregion Ledgers
         #region Files

        private List<DatevCore.DatevDocument.File> WriteFileExtensions(List<FactoryFile> files, string workingPath)
        {
            List<DatevCore.DatevDocument.File> extensions = new List<DatevCore.DatevDocument.File>();
            foreach (var file in files)
            {
                DatevCore.DatevDocument.File fileExtension = new DatevCore.DatevDocument.File();
                fileExtension.name = Path.GetFileName(file.FileName);

                extensions.Add(fileExtension);
                CopyFileToWorkingPath(file.FileName, workingPath);
            }
            return extensions;
        }

        private void CopyFileToWorkingPath(string fileName, string workingPath)
        {
            if ((workingPath.EndsWith(@"\")) | (workingPath.EndsWith(("/"))))
            {
                workingPath = workingPath.Substring(0, workingPath.Length - 1);
            }

            if (System.IO.File.Exists(fileName))
            {
                System.IO.File.Copy(fileName, $@"{workingPath}\{Path.GetFileName(fileName)}");
            }
        }
        #endregion Files

        #region Helpers

        /// <summary>
        /// Serializes the given object to xml.
        /// </summary>
        /// <param name="serializableObject">The serializable object.</param>
        /// <param name="dataPath">The data path.</param>
        private void SerializeToXML(archive serializableObject, string dataPath)
        {
            System.Text.Encoding fileEncoding = System.Text.Encoding.GetEncoding("utf-8");

            XmlSerializer serializer = new XmlSerializer(typeof(archive));

            StreamWriter streamWriter = new StreamWriter(dataPath, false, fileEncoding);
            serializer.Serialize(streamWriter, serializableObject);

            streamWriter.Close();
            streamWriter.Dispose();
        }
        #endregion Helpers

        #endregion Methods
    }
}
