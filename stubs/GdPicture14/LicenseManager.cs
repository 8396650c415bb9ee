// Stands in for GdPicture14.LicenseManager of the GdPicture14 SDK (not served). The stand-in needs no licence:
// RegisterKEY takes the key as it is and checks nothing.
namespace GdPicture14
{
    public class LicenseManager
    {
        public bool RegisterKEY(string licenseKey)
        {
            return true;
        }
    }
}
