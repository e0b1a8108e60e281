/*
 * Builds a KeyedTransform from the given string and returns its sz result for the payload.
 */
using System.Runtime.CompilerServices;
using Licensing;

namespace EncryptionHelpers
{
    internal class ServiceClientHelper
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] InvokeService(string e, byte[] payload)
        {
            var d = new LicenseKeyProvider.KeyedTransform(e);
            return d.sz(payload);
        }
    }
}
