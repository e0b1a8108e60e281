/*
 * Runs a one-shot transform: builds a LicenseGuard.SecureTransport from the string and applies it
 * to the byte array.
 */
using Licensing2;


namespace Licensing
{
    class CipherHelper
    {
        public static byte[] TransformWithKey(string e, byte[] g)
        {
            var transport = new LicenseGuard.SecureTransport(e);
            return transport.Transform(g);
        }



        public CipherHelper()
        {
        }
    }
}
