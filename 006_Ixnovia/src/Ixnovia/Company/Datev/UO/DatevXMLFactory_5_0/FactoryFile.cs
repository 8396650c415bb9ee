using DatevCore.DatevDocument;
using DatevXMLValidationFailedException = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.DatevXMLFactory.DatevXMLValidationFailedException;
using System;
using System.Collections.Generic;

namespace Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
{
    /// <summary>
    /// Represents the information about the file you want to associate 
    /// with the Invoice object or the Ledger object.
    /// The filename must be unique, no other document shall have the same filename.
    /// </summary>
    /// <remarks>
    /// Be sure that you won't try to put the file on the same place simultaneously!
    /// Only one must try!
    /// </remarks>
    public class FactoryFile
    {
        #region Fields

        private Dictionary<SignatureInfo, object> _signatureProperties;

        #endregion Fields

        #region Constructors

        #region Properties

        internal string FileName { get; } = "";

        /// <summary>
        /// Gets or sets the signature properties.
        /// You can't declare all properties distinct.
        /// Please use these items in the given array: eInvoice, signatureFile, signatureType
        /// </summary>
        /// <value>
        /// The signature properties.
        /// </value>
        /// <remarks>
        /// You can't declare all properties distinct, the one signatureFile will be ignored when eInvoice is
        /// setup with input: SignaturErstellen or SignaturMitgeliefert.
        /// Please use these items in the given array: eInvoice, signatureFile, signatureType
        /// </remarks>
        public Dictionary<SignatureInfo, object> SignatureProperties
        {
            get
            {
                return _signatureProperties;
            }
            set
            {
                if (value == null || value.Count == 0)
                {
                    throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.NoInformationGivenMessage);
                }

                foreach (var property in value)
                {
                    switch (property.Key)
                    {
                        case SignatureInfo.eInvoice:
                            try
                            {
                                var tempVal = (EInvoiceValue)property.Value;
                            }
                            catch 
                            {
                                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.EnumFromEinvoiceMessage);
                            }

                            break;

                        case SignatureInfo.signatureFile:
                            decimal test;
                            if(decimal.TryParse(property.Value.ToString(),  out test))
                            {
                                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.SignatureFileWrongMessage + Environment.NewLine + Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.FileNameRequiredMessage);
                            }
                            else 
                            {
                                if (property.Value.ToString() == "" || property.Value.ToString().Length > 255)
                                {
                                    throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.FileNameSizeWrongMessage);
                                }
                            }
                            break;

                        case SignatureInfo.signatureType:
                            try
                            {
                                var tempVal = (SignatureTypeValue)property.Value;
                            }
                            catch 
                            {
                                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.SignatureTypeWrongMessage);
                            }
                            break;
                        default:
                            break;
                    }
                }
                _signatureProperties = value;
            }
        }

        #endregion Properties

        /// <summary>
        /// Initializes a new instance of the <see cref="FactoryFile"/> class.
        /// </summary>
        /// <param name="fileName">Name of the file.</param>
        /// <exception cref="DatevXMLValidationFailedException">The file name is empty or longer than 255.</exception>
        public FactoryFile(string fileName)
        {
            if( fileName == "" || fileName.Length > 255)
            {
                throw new DatevXMLValidationFailedException(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.Properties.Resources.FileNameSizeWrongMessage);
            }
            this.FileName = fileName;
        }

        #endregion Constructors

        #region Inner Classes

        /// <summary>
        /// Represents the EInvoiceValue.
        /// </summary>
        public enum EInvoiceValue
        {
            Rechnungskopie = 1,
            SignaturErstellen = 2,
            SignaturMitgeliefert = 3,
        } 

        /// <summary>
        /// Represents the signature's properties.
        /// </summary>
        public enum SignatureInfo
        {
            None = -1,
            eInvoice = 0,
            signatureFile = 1,
            signatureType = 2,

        }

        /// <summary>
        /// Represents the signature type value.
        /// </summary>
        public enum SignatureTypeValue
        {
            integriert = 1,
            abgesetzt = 2,
            verbunden = 3,
        }

        #endregion Inner Classes
    }
}
