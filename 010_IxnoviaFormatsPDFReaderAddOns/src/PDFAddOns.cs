/*
 * Wraps the GdPicture library to read PDF files and turn them into multi-page TIFF images. The
 * constructor registers the library licence before any other member runs, and PDFViewer lazily
 * builds one shared viewer control. Each reading method opens its own GdPicturePDF and supplies a
 * password only when the document is encrypted. It checks the library status, collects metadata or
 * embedded files, then closes and disposes the document on both the normal and the exception path.
 * ConvertToTif renders every page to a 1-bit image and writes the images into one LZW-compressed
 * TIFF.
 */
using GdPicture14;
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Drawing.Text;
using System.Drawing.Printing;
using System.Linq;
using Properties = global::Ixnovia.Formats.PDF.Reader.AddOns.Properties;

namespace Ixnovia.Formats.PDF.Reader.AddOns
{
    /// <summary>
    /// Add ons based on the GDPicture dll.
    /// </summary>
    public class PDFAddOns
    {
        /// <summary>
        /// Backing field for PDFViewer; stays null until the property is first read.
        /// </summary>
        private GdViewer _PDFViewer;

        /// <summary>
        /// Licence keys are registered per instance, so create a PDFAddOns before using any
        /// GdPicture object through it.
        /// </summary>
        public PDFAddOns()
        {
            // Register the license keys for GdPicture
            LicenseManager licenseManager = new LicenseManager();

            licenseManager.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY-1");
            licenseManager.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY-2");
        }

        public GdViewer PDFViewer
        {
            get
            {
                // Lazy creation: the first read builds and styles the viewer, and every later read
                // returns that same control. Settings made here are not reapplied afterwards.
                if (_PDFViewer == null)
                {
                    _PDFViewer = new GdViewer();

                    _PDFViewer.BorderStyle = BorderStyle.FixedSingle;
                    // Fill docking makes the viewer take all of whatever container it is added to.
                    _PDFViewer.Dock = System.Windows.Forms.DockStyle.Fill;
                    // The mouse wheel zooms instead of scrolling, and continuous view lays all
                    // pages out in one scrollable strip.
                    _PDFViewer.MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeZoom;
                    _PDFViewer.ContinuousViewMode = true;
                    _PDFViewer.BackColor = Color.FromArgb(127, 20, 29);
                }

                return _PDFViewer;
            }
        }

        /// <summary>
        /// Gets the meta data from the PDF.
        /// </summary>
        public string GetMetaData(string fileName, string password)
        {
            // Stays empty if the status check throws, but in that case the method never reaches
            // the return.
            string metaDataString = "";
            GdPicturePDF gdPicturePDF = null;

            try
            {
                gdPicturePDF = new GdPicturePDF();
                GdPictureStatus status = GdPictureStatus.OK;

                gdPicturePDF.LoadFromFile(fileName, loadAsReadOnly: false);
                // A password is only applied to encrypted documents. An empty password on an
                // encrypted file fails early with the localized "encrypted" message instead of a
                // library status.
                if (gdPicturePDF.IsEncrypted())
                {
                    if (password == "")
                    {
                        throw new PDFException(Properties.Resources.PDFEncryptedMessage);
                    }
                    else
                    {
                        gdPicturePDF.SetPassword(password);
                    }
                }

                // The status is read after loading and after any SetPassword call, so it reflects
                // whichever of those calls ran last. The error message joins the read-error text,
                // the error-code text and the enum name with single spaces.
                status = gdPicturePDF.GetStat();
                if (status != GdPictureStatus.OK)
                {
                    throw new PDFException(Properties.Resources.ReadErrorMessage + ' ' + Properties.Resources.ErrorCodeMessage + ' ' + 
                        Enum.GetName(typeof(GdPictureStatus), status));
                }
                else
                {
                    metaDataString = gdPicturePDF.GetMetadata();
                }

                // Normal-path cleanup: the document is closed before it is disposed, and the
                // variable is nulled so nothing reuses the released object.
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }
            }
            catch (Exception exc)
            {
                // Same cleanup on failure, so the file is released before the exception reaches
                // the caller.
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }

                throw exc;
            }

            return metaDataString;
        }

        /// <summary>
        /// Gets a list with the names of all the embedded files.
        /// </summary>
        public List<string> GetEmbeddedFileNames(string pdfFileName, string password)
        {
            // Returned empty when the document has no embedded files.
            List<string> embeddedFileNames = new List<string>();
            GdPicturePDF gdPicturePDF = null;

            try
            {
                gdPicturePDF = new GdPicturePDF();
                GdPictureStatus status = GdPictureStatus.OK;

                gdPicturePDF.LoadFromFile(pdfFileName, loadAsReadOnly: false);
                if (gdPicturePDF.IsEncrypted())
                {
                    if (password == "")
                    {
                        throw new PDFException(Properties.Resources.PDFEncryptedMessage);
                    }
                    else
                    {
                        gdPicturePDF.SetPassword(password);
                    }
                }

                status = gdPicturePDF.GetStat();
                if (status != GdPictureStatus.OK)
                {
                    throw new PDFException(Properties.Resources.ReadErrorMessage + ' ' + Properties.Resources.ErrorCodeMessage + ' ' + 
                        Enum.GetName(typeof(GdPictureStatus), status));
                }
                else
                {
                    // Names are added in index order from 0 up to one less than the count.
                    // Duplicate names are kept as separate entries.
                    int embeddedFileCount = gdPicturePDF.GetEmbeddedFileCount();

                    for (int indexEmbedded = 0; indexEmbedded < embeddedFileCount; indexEmbedded++)
                    {
                        string embeddedFileName = gdPicturePDF.GetEmbeddedFileName(indexEmbedded);
                        embeddedFileNames.Add(embeddedFileName);                        
                    }
                }

                // Releases the document once the names have been copied into the managed list.
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }
            }
            catch (Exception exc)
            {
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }

                throw exc;
            }

            return embeddedFileNames;
        }

        /// <summary>
        /// Reads all embedded files and adds the file names and content to a dictionary.
        /// </summary>
        public Dictionary<string, byte[]> ReadEmbeddedFiles(string pdfFileName, string password)
        {
            // Keys have the form index colon name. For example, a file named data.xml at index 2
            // gets the key "2:data.xml", so two attachments sharing a name never collide on Add.
            Dictionary<string, byte[]> embeddedFiles = new Dictionary<string, byte[]>();
            GdPicturePDF gdPicturePDF = null;

            try
            {
                gdPicturePDF = new GdPicturePDF();
                GdPictureStatus status = GdPictureStatus.OK;

                gdPicturePDF.LoadFromFile(pdfFileName, loadAsReadOnly: false);
                if (gdPicturePDF.IsEncrypted())
                {
                    if (password == "")
                    {
                        throw new PDFException(Properties.Resources.PDFEncryptedMessage);
                    }
                    else
                    {
                        gdPicturePDF.SetPassword(password);
                    }
                }

                status = gdPicturePDF.GetStat();
                if (status != GdPictureStatus.OK)
                {
                    throw new PDFException(Properties.Resources.ReadErrorMessage + " " + Properties.Resources.ErrorCodeMessage + " " + 
                        Enum.GetName(typeof(GdPictureStatus), status));
                }
                else
                {
                    int embeddedFileCount = gdPicturePDF.GetEmbeddedFileCount();

                    // The loop variable runs from 0 through embeddedFileCount, including that
                    // value.
                    for (int indexEmbedded = 0; indexEmbedded <= embeddedFileCount; indexEmbedded++)
                    {
                        string embeddedFileName = gdPicturePDF.GetEmbeddedFileName(indexEmbedded);

                        byte[] byteArray = null;
                        // An entry is stored only when extraction returns OK and yields a
                        // non-null, non-empty array. Empty or failed attachments are left out
                        // silently rather than raising an error.
                        if (gdPicturePDF.ExtractEmbeddedFile(indexEmbedded, ref byteArray) == GdPictureStatus.OK)
                        {
                            if (byteArray != null)
                            {
                                if (byteArray.Count() > 0)
                                {
                                    embeddedFiles.Add(indexEmbedded.ToString() + ":" + embeddedFileName, byteArray);
                                }
                            }
                        }
                    }
                }

                // Cleanup runs after the dictionary is filled, and the arrays in it stay usable
                // afterwards.
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }
            }
            catch (Exception exc)
            {
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }

                throw exc;
            }

            return embeddedFiles;
        }

        /// <summary>
        /// Returns the content of the first embedded file whose name matches exactly, case
        /// included. It returns null when no name matches.
        /// </summary>
        public byte[] ReadEmbeddedFile(string pdfFileName, string password, string embeddedFileName)
        {
            byte[] byteArray = null;
            GdPicturePDF gdPicturePDF = null;

            try
            {
                gdPicturePDF = new GdPicturePDF();
                GdPictureStatus status = GdPictureStatus.OK;

                gdPicturePDF.LoadFromFile(pdfFileName, loadAsReadOnly: false);
                if (gdPicturePDF.IsEncrypted())
                {
                    if (password == "")
                    {
                        throw new PDFException(Properties.Resources.PDFEncryptedMessage);
                    }
                    else
                    {
                        gdPicturePDF.SetPassword(password);
                    }
                }

                status = gdPicturePDF.GetStat();
                if (status != GdPictureStatus.OK)
                {
                    throw new PDFException(Properties.Resources.ReadErrorMessage + " " + Properties.Resources.ErrorCodeMessage + " " + 
                        Enum.GetName(typeof(GdPictureStatus), status));
                }
                else
                {
                    int embeddedFileCount = gdPicturePDF.GetEmbeddedFileCount();

                    for (int indexEmbedded = 0; indexEmbedded <= embeddedFileCount; indexEmbedded++)
                    {
                        string foundEmbeddedFileName = gdPicturePDF.GetEmbeddedFileName(indexEmbedded);

                        // A match whose extraction yields an empty array does not stop the search,
                        // so a later entry with the same name can still supply the content.
                        if (foundEmbeddedFileName == embeddedFileName)
                        {
                            if (gdPicturePDF.ExtractEmbeddedFile(indexEmbedded, ref byteArray) == GdPictureStatus.OK)
                            {
                                if (byteArray != null)
                                {
                                    if (byteArray.Count() > 0)
                                    {
                                        // Breaking here leaves byteArray holding the matched
                                        // content for the return below.
                                        break;
                                    }
                                }
                            }
                        }
                    }
                }

                // The document is released after the search whether or not a match was found.
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }
            }
            catch (Exception exc)
            {
                if (gdPicturePDF != null)
                {
                    gdPicturePDF.CloseDocument();
                    gdPicturePDF.Dispose();
                    gdPicturePDF = null;
                }

                throw exc;
            }

            // The caller must handle a null result, which is not reported as an exception.
            return byteArray;            
        }

        /// <summary>
        /// Changes a PDF file to a TIFF file.
        /// </summary>
        public GdPictureStatus ConvertToTif(string pDFFilePath, string tifFilePath)
        {
            // Once false, this flag stops page processing. It is set by a failed load or by a
            // failed TIFF write.
            bool goodStatus = true;
            // Holds the image ID of the first rendered page, which also serves as the handle of
            // the open multi-page TIFF. It is reset to 0 if creating that file fails.
            int imageId = 0;
            GdPicturePDF gdPicturePDF = null;
            GdPictureImaging gdPictureImaging = null;

            gdPictureImaging = new GdPictureImaging();
            gdPicturePDF = new GdPicturePDF();

            // The load result is both the gate for conversion and the value returned when loading
            // fails.
            GdPictureStatus gdPictureStatus = gdPicturePDF.LoadFromFile(pDFFilePath, loadAsReadOnly: false);
            if (gdPictureStatus != GdPictureStatus.OK)
            {
                goodStatus = false;
            }

            // Check the status
            if(goodStatus)
            {
                // PDF pages are numbered from 1. GetPageCount is read again on each pass of the
                // loop.
                for(int pageIdx = 1; pageIdx <= gdPicturePDF.GetPageCount(); pageIdx++)
                {
                    gdPicturePDF.SelectPage(pageIdx);
                    // Each page is rendered at 200 DPI into a 1-bit indexed image, which suits
                    // LZW-compressed black-and-white TIFF pages.
                    int pageImageId = gdPicturePDF.RenderPageToGdPictureImageEx(200, true, PixelFormat.Format1bppIndexed);

                    // The first page creates the TIFF file and its image stays alive as the file
                    // handle. Later pages are appended to it.
                    if (pageIdx == 1)
                    {
                        imageId = pageImageId;
                        gdPictureStatus = gdPictureImaging.TiffSaveAsMultiPageFile(imageId, tifFilePath, TiffCompression.TiffCompressionLZW);

                        if (gdPictureStatus != GdPictureStatus.OK)
                        {
                            goodStatus = false;
                            // If the file cannot be created, the first page's image is released at
                            // once and imageId is cleared.
                            gdPictureImaging.ReleaseGdPictureImage(pageImageId);
                            imageId = 0;
                        }
                    }
                    else
                    {
                        // Each appended page image is released straight after the append, so at
                        // most one extra page image is held at a time.
                        gdPictureStatus = gdPictureImaging.TiffAddToMultiPageFile(imageId, pageImageId);
                        gdPictureImaging.ReleaseGdPictureImage(pageImageId);

                        if (gdPictureStatus != GdPictureStatus.OK)
                        {
                            goodStatus = false;
                        }
                    }

                    if (!goodStatus)
                    {
                        break;
                    }                    
                }
            }

            // Finishes the multi-page file and then frees the first page's image, in that order.
            // This runs whether the loop completed, broke early or never ran.
            gdPictureImaging.TiffCloseMultiPageFile(imageId);
            gdPictureImaging.ReleaseGdPictureImage(imageId);
            gdPicturePDF.CloseDocument();

            // Returns the status of the last library call checked, which is OK only when the load
            // and every page write succeeded.
            return gdPictureStatus;
        }
    }
}
