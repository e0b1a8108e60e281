/*
 * Builds a new RuntimeLicenseProvider.KeyedTransform from the given key on each RunKeyedTransform
 * call and returns what its Transform produces for the data, so no transform state carries over
 * between calls.
 */
using System.Runtime.CompilerServices;

namespace LicenseLocking
{
    class BlobTransformer
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        public BlobTransformer()
        {
            f.Bootstrap.Initialize();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] RunKeyedTransform(string key, byte[] data)
        {
            Licensing.RuntimeLicenseProvider.KeyedTransform transform = new Licensing.RuntimeLicenseProvider.KeyedTransform(key);
            return transform.Transform(data);
        }

        internal static bool IsTrueFlag()
        {
            return true;
        }

        internal static bool IsFalseFlag()
        {
            return false;
        }
    }
}
