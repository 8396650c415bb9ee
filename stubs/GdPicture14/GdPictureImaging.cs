// Stands in for GdPicture14.GdPictureImaging of the GdPicture14 SDK (not served): the TIFF calls of 010 ConvertToTif.
// The stand-in renders no pages, so it has no images to save: each call answers NotImplemented and writes nothing.
namespace GdPicture14
{
    public class GdPictureImaging
    {
        public GdPictureStatus TiffSaveAsMultiPageFile(int imageID, string filePath, TiffCompression compression)
        {
            return GdPictureStatus.NotImplemented;
        }

        public GdPictureStatus TiffAddToMultiPageFile(int imageID, int addImageID)
        {
            return GdPictureStatus.NotImplemented;
        }

        public GdPictureStatus TiffCloseMultiPageFile(int imageID)
        {
            return GdPictureStatus.NotImplemented;
        }

        public GdPictureStatus ReleaseGdPictureImage(int imageID)
        {
            return GdPictureStatus.OK;
        }
    }
}
