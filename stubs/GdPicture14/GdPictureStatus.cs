// Stands in for the status codes of the GdPicture14 SDK (not served): the names the stand-in reports.
namespace GdPicture14
{
    public enum GdPictureStatus
    {
        OK = 0,
        GenericError = 1,
        InvalidParameter = 2,
        FileNotFound = 3,
        InvalidPassword = 4,
        NotImplemented = 5
    }

    public enum TiffCompression
    {
        TiffCompressionAUTO = 0,
        TiffCompressionNONE = 1,
        TiffCompressionLZW = 5
    }

    public enum ViewerMouseWheelMode
    {
        MouseWheelModeZoom = 0,
        MouseWheelModeVerticalScroll = 1
    }
}
