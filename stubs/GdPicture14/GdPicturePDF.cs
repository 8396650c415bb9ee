// Stands in for GdPicture14.GdPicturePDF of the GdPicture14 SDK (not served): the members 010 (PDFAddOns) and 012
// (PdfConverter) call. The work is handed on to PdfPig: loading (also encrypted files with their password), pages and
// their rotation, words with their corners, the XMP metadata and the embedded files. Page rendering is not done.
using System;
using System.Collections.Generic;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using UglyToad.PdfPig;
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Exceptions;

namespace GdPicture14
{
    public class GdPicturePDF : IDisposable
    {
        private byte[] _bytes;
        private PdfDocument _document;
        private bool _encrypted;
        private int _pageNo;
        private GdPictureStatus _status = GdPictureStatus.OK;

        /// <summary>Status of the last call.</summary>
        public GdPictureStatus GetStat()
        {
            return _status;
        }

        /// <summary>Loads a PDF file. An encrypted file whose password is not the empty one waits for SetPassword.</summary>
        public GdPictureStatus LoadFromFile(string filePath, bool loadAsReadOnly)
        {
            CloseDocument();
            if (!File.Exists(filePath))
            {
                return _status = GdPictureStatus.FileNotFound;
            }

            try
            {
                _bytes = File.ReadAllBytes(filePath);
                return Open(null);
            }
            catch (PdfDocumentEncryptedException)
            {
                _encrypted = true;
                return _status = GdPictureStatus.OK;
            }
            catch (Exception)
            {
                _bytes = null;
                return _status = GdPictureStatus.GenericError;
            }
        }

        public bool IsEncrypted()
        {
            _status = GdPictureStatus.OK;
            return _encrypted;
        }

        /// <summary>Opens the loaded encrypted file with the given password.</summary>
        public GdPictureStatus SetPassword(string password)
        {
            if (_bytes == null)
            {
                return _status = GdPictureStatus.GenericError;
            }

            try
            {
                _document?.Dispose();
                _document = null;
                return Open(password);
            }
            catch (PdfDocumentEncryptedException)
            {
                return _status = GdPictureStatus.InvalidPassword;
            }
            catch (Exception)
            {
                return _status = GdPictureStatus.GenericError;
            }
        }

        public int GetPageCount()
        {
            if (_document == null)
            {
                _status = GdPictureStatus.GenericError;
                return 0;
            }

            _status = GdPictureStatus.OK;
            return _document.NumberOfPages;
        }

        /// <summary>Selects a page, counted from 1.</summary>
        public GdPictureStatus SelectPage(int page)
        {
            if (_document == null || page < 1 || page > _document.NumberOfPages)
            {
                return _status = GdPictureStatus.InvalidParameter;
            }

            _pageNo = page;
            return _status = GdPictureStatus.OK;
        }

        public int GetPageRotation()
        {
            var page = CurrentPage();
            return page == null ? 0 : page.Rotation.Value;
        }

        /// <summary>
        /// One line a word (no line break after the last): the corners top left, top right, bottom right, bottom left (x and y each), the word, the font
        /// name, the font box height, the text mode and the text size, divided by the separator. PDF points in the page's
        /// unrotated space with the origin at its top left and y pointing down.
        /// </summary>
        public string GetPageTextWithCoords(string separator)
        {
            var page = CurrentPage();
            if (page == null)
            {
                return "";
            }

            try
            {
                var rotation = page.Rotation.Value;
                var lines = new List<string>();
                foreach (var word in page.GetWords())
                {
                    if (string.IsNullOrEmpty(word.Text))
                    {
                        continue;
                    }

                    var box = FontBox(word);
                    var letter = word.Letters[0];
                    var fields = new List<string>();
                    foreach (var corner in new[] { box.TopLeft, box.TopRight, box.BottomRight, box.BottomLeft })
                    {
                        var point = Unrotated(corner.X, page.Height - corner.Y, rotation, page.Width, page.Height);
                        fields.Add(Number(point.X));
                        fields.Add(Number(point.Y));
                    }

                    fields.Add(word.Text.Replace("\r", " ").Replace("\n", " "));
                    fields.Add(word.FontName ?? "");
                    fields.Add(Number(letter.PointSize));
                    fields.Add(((int)letter.RenderingMode).ToString(CultureInfo.InvariantCulture));
                    fields.Add(Number(letter.PointSize));
                    lines.Add(string.Join(separator, fields));
                }

                _status = GdPictureStatus.OK;
                return string.Join(Environment.NewLine, lines);
            }
            catch (Exception)
            {
                _status = GdPictureStatus.GenericError;
                return "";
            }
        }

        /// <summary>The XMP metadata of the document, empty when it has none.</summary>
        public string GetMetadata()
        {
            if (_document == null)
            {
                _status = GdPictureStatus.GenericError;
                return "";
            }

            _status = GdPictureStatus.OK;
            return _document.TryGetXmpMetadata(out var xmp) ? Encoding.UTF8.GetString(xmp.GetXmlBytes().ToArray()) : "";
        }

        public int GetEmbeddedFileCount()
        {
            return EmbeddedFiles().Count;
        }

        /// <summary>Name of an embedded file, counted from 0; empty with an error status past the end.</summary>
        public string GetEmbeddedFileName(int embeddedFileIdx)
        {
            var files = EmbeddedFiles();
            if (embeddedFileIdx < 0 || embeddedFileIdx >= files.Count)
            {
                _status = GdPictureStatus.InvalidParameter;
                return "";
            }

            // The file name of the file specification: PdfPig decrypts it, but not the key of the name tree.
            _status = GdPictureStatus.OK;
            return string.IsNullOrEmpty(files[embeddedFileIdx].FileSpecification) ? files[embeddedFileIdx].Name : files[embeddedFileIdx].FileSpecification;
        }

        public GdPictureStatus ExtractEmbeddedFile(int embeddedFileIdx, ref byte[] data)
        {
            var files = EmbeddedFiles();
            if (embeddedFileIdx < 0 || embeddedFileIdx >= files.Count)
            {
                return _status = GdPictureStatus.InvalidParameter;
            }

            data = files[embeddedFileIdx].Bytes.ToArray();
            return _status = GdPictureStatus.OK;
        }

        /// <summary>Page rendering is not part of the stand-in: no image is made.</summary>
        public int RenderPageToGdPictureImageEx(float dpi, bool renderFormFields, PixelFormat pixelFormat)
        {
            _status = GdPictureStatus.NotImplemented;
            return 0;
        }

        public GdPictureStatus CloseDocument()
        {
            _document?.Dispose();
            _document = null;
            _bytes = null;
            _encrypted = false;
            _pageNo = 0;
            return _status = GdPictureStatus.OK;
        }

        public void Dispose()
        {
            CloseDocument();
        }

        private GdPictureStatus Open(string password)
        {
            var options = new ParsingOptions();
            if (password != null)
            {
                options.Password = password;
            }

            _document = PdfDocument.Open(_bytes, options);
            _encrypted = _encrypted || _document.IsEncrypted;
            _pageNo = 0;
            return _status = GdPictureStatus.OK;
        }

        private Page CurrentPage()
        {
            if (_document == null || _pageNo < 1)
            {
                _status = GdPictureStatus.GenericError;
                return null;
            }

            _status = GdPictureStatus.OK;
            return _document.GetPage(_pageNo);
        }

        private IReadOnlyList<EmbeddedFile> EmbeddedFiles()
        {
            if (_document == null)
            {
                _status = GdPictureStatus.GenericError;
                return new EmbeddedFile[0];
            }

            _status = GdPictureStatus.OK;
            return _document.Advanced.TryGetEmbeddedFiles(out var files) ? files : new EmbeddedFile[0];
        }

        // The box of a word from the font's ascent and descent (the same height for all words of a font on a line);
        // text that does not run left to right, or a font without these measures, keeps the box of its glyphs.
        private static PdfRectangle FontBox(Word word)
        {
            if (word.TextOrientation != TextOrientation.Horizontal)
            {
                return word.BoundingBox;
            }

            var boxes = word.Letters.Select(l => l.GlyphRectangleLoose).ToList();
            var box = new PdfRectangle(boxes.Min(b => b.Left), boxes.Min(b => b.Bottom), boxes.Max(b => b.Right), boxes.Max(b => b.Top));
            return box.Height > 0 && box.Width > 0 ? box : word.BoundingBox;
        }

        // PdfPig gives a rotated page as it is shown; the words are reported in the page's own (unrotated) space, origin top
        // left, as 009 expects them with the page rotation of the header.
        private static PdfPoint Unrotated(double x, double y, int rotation, double shownWidth, double shownHeight)
        {
            switch (rotation)
            {
                case 90:
                    return new PdfPoint(y, shownWidth - x);
                case 180:
                    return new PdfPoint(shownWidth - x, shownHeight - y);
                case 270:
                    return new PdfPoint(shownHeight - y, x);
                default:
                    return new PdfPoint(x, y);
            }
        }

        // Fixed point with a dot, never an exponent.
        private static string Number(double value)
        {
            return Math.Round(value, 3).ToString("0.###", CultureInfo.InvariantCulture);
        }
    }
}
