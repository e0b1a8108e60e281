using System;
using System.ComponentModel;

namespace Licensing
{
    /// <summary>
    /// The piece of CryptoLicenseProvider that stands in the build while its other pieces stay out
    /// (their core check, string table and resources are missing; see README): it is written like the
    /// parts' own providers, and with no key its check refuses.
    /// </summary>
    internal partial class CryptoLicenseProvider : LicenseProvider
    {
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            // Written like the parts' own providers: at run time the caller gets a placeholder
            // licence at once and the check runs on a background worker; at design time it runs
            // here. With no key the check refuses.
            if (context == null || context.UsageMode != LicenseUsageMode.Designtime)
            {
                var worker = new BackgroundWorker();
                worker.DoWork += (sender, e) => e.Result = Refuse(type, false);
                worker.RunWorkerAsync();
                return new PlaceholderLicense();
            }
            return Refuse(type, allowExceptions);
        }

        private static License Refuse(Type type, bool allowExceptions)
        {
            if (allowExceptions)
            {
                throw new LicenseException(type);
            }
            return null;
        }

        private sealed class PlaceholderLicense : License
        {
            public override string LicenseKey
            {
                get { return ""; }
            }

            public override void Dispose()
            {
            }
        }
    }
}
