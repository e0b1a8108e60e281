/*
 * Fetches a license key from RuntimeLicenseProvider while holding its shared ConfigSyncRoot lock.
 * The ij call and the key lookup therefore run together, and no other thread can take that lock
 * between them.
 */
using Licensing;

namespace LicenseLocking
{
    internal class LicenseKeyReader
    {
        [System.Runtime.CompilerServices.MethodImpl( System.Runtime.CompilerServices.MethodImplOptions.NoInlining )]
        public static string ReadLicenseKey(
            bool option1, bool option2, bool option3, bool option4, bool option5, bool option6 )
        {
            object syncRoot = default;
            bool lockTaken = default;
            string licenseKey;
            try
            {
                System.Threading.Monitor.Enter( syncRoot = RuntimeLicenseProvider.ConfigSyncRoot, ref lockTaken );
                RuntimeLicenseProvider.ij( false );
                // The flags are not passed in declared order: option2 goes fourth, and option3 and
                // option4 move up to second and third.
                licenseKey = RuntimeLicenseProvider.GetLicenseKey
                (
                    option1,
                    option3,
                    option4,
                    option2,
                    option5,
                    option6
                );
            }
            finally
            {
                if ( lockTaken )
                {
                    System.Threading.Monitor.Exit( syncRoot );
                }
            }

            return licenseKey;
        }
    }
}
