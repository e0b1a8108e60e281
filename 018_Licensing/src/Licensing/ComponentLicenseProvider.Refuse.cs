using System;
using System.ComponentModel;

namespace Licensing
{
    /// <summary>
    /// The piece of ComponentLicenseProvider that stands in the build while its other pieces stay
    /// out (their core check, string table and resources are missing; see README): with no key it
    /// refuses every licence.
    /// </summary>
    internal partial class ComponentLicenseProvider : LicenseProvider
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
