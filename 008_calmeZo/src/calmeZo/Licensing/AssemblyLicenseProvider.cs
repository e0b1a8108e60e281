using System;
using System.ComponentModel;

namespace calmeZo.Licensing
{
    /// <summary>
    /// The licence provider that the resource classes name; it was not among the sources. Like the
    /// part's other providers it grants no licence without a key, and none is shipped: every request
    /// is refused (LicenseManager.Validate throws, IsValid is false).
    /// </summary>
    internal class AssemblyLicenseProvider : LicenseProvider
    {
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            return null;
        }
    }
}
