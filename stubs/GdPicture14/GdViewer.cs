// Stands in for GdPicture14.GdViewer, the document viewer control of the GdPicture14 SDK (not served): the members 010
// (PDFAddOns.PDFViewer) and 005 (frmVoucher) use. A plain control: it opens the PDF with PdfPig to know its pages and
// keeps the current page and zoom, but renders nothing.
using System;
using System.IO;
using System.Windows.Forms;
using UglyToad.PdfPig;

namespace GdPicture14
{
    public class GdViewer : UserControl
    {
        public delegate void PageChangedEventHandler();

        public event PageChangedEventHandler PageChanged;

        private int _pageCount;
        private int _currentPage;

        public ViewerMouseWheelMode MouseWheelMode { get; set; }

        public bool ContinuousViewMode { get; set; }

        public double Zoom { get; set; } = 1;

        public int PageCount => _pageCount;

        public int CurrentPage => _currentPage;

        public GdPictureStatus DisplayFromFile(string filePath)
        {
            CloseDocument();
            try
            {
                using (var document = PdfDocument.Open(File.ReadAllBytes(filePath)))
                {
                    _pageCount = document.NumberOfPages;
                }
            }
            catch (Exception)
            {
                return GdPictureStatus.GenericError;
            }

            return DisplayPage(1);
        }

        public GdPictureStatus DisplayPage(int page)
        {
            if (page < 1 || page > _pageCount)
            {
                return GdPictureStatus.InvalidParameter;
            }

            if (page != _currentPage)
            {
                _currentPage = page;
                PageChanged?.Invoke();
            }

            return GdPictureStatus.OK;
        }

        public GdPictureStatus DisplayNextPage()
        {
            return DisplayPage(_currentPage + 1);
        }

        public GdPictureStatus DisplayPreviousPage()
        {
            return DisplayPage(_currentPage - 1);
        }

        public GdPictureStatus DisplayLastPage()
        {
            return DisplayPage(_pageCount);
        }

        public GdPictureStatus SetZoomFitViewer()
        {
            Zoom = 1;
            return GdPictureStatus.OK;
        }

        public GdPictureStatus ZoomIN()
        {
            Zoom *= 1.25;
            return GdPictureStatus.OK;
        }

        public GdPictureStatus ZoomOUT()
        {
            Zoom /= 1.25;
            return GdPictureStatus.OK;
        }

        /// <summary>Printing needs rendered pages, which the stand-in does not make.</summary>
        public GdPictureStatus PrintDialog()
        {
            return GdPictureStatus.NotImplemented;
        }

        public void CloseDocument()
        {
            _pageCount = 0;
            _currentPage = 0;
        }
    }
}
