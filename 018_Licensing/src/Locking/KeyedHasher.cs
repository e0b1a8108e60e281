/*
 * Hashes the byte array adata with a ComponentLicenseProvider.HashEngine built from the string m,
 * creating a new engine on every call. The two boolean helpers return fixed constants, and the
 * constructor runs Bootstrapper.Initialize.
 */
using System.Xml.Serialization;
using Lansaren.Data.Entities;
using Licensing;
using Startup;

namespace Locking
{
    internal class KeyedHasher
    {
        internal static bool AlwaysTrueHasher()
        {
            return true;
        }
        internal static bool AlwaysFalseHasher()
        {
            return false;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static byte[] ComputeHash(string m, byte[] adata)
        {
            ComponentLicenseProvider.HashEngine objCommon = new ComponentLicenseProvider.HashEngine(m);
            return objCommon.Compute(adata);

        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public KeyedHasher()
        {
            Bootstrapper.Initialize();
        }
    }
}
