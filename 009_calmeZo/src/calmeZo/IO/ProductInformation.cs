/*
 * Holds release identifiers as constants; the static constructor runs a license validation against
 * the activation provider when the type initializes.
 */
using System.ComponentModel;
using App.Licensing;

namespace calmeZo.IO
{
    [LicenseProvider(typeof(ActivationLicenseProvider))]
    public static class ProductInformation
    {
        public const string VERSION = "2022.5.51.0";
        public const string ReleaseDate = "2022-10-31";
        public const int IntegerVersion = 81;
        public const string ReleaseName = "2022.5";

        static ProductInformation()
        {
            LicenseManager.Validate(typeof(ProductInformation));
        }
    }
}
