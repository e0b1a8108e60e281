using System;
using System.ComponentModel;

namespace App.Licensing
{
    /// <summary>
    /// The piece of ActivationLicenseProvider that stands in the build while its other pieces stay
    /// out (their core check, string table and resources are missing; see README): with no key it
    /// refuses every licence.
    /// </summary>
    internal partial class ActivationLicenseProvider : LicenseProvider
    {
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            if (allowExceptions)
            {
                throw new LicenseException(type);
            }
            return null;
        }
    }
}
