using System.Security.Cryptography;

#if USE_OBFUSCATION_ATTTRIBUTES
using System.Reflection; // For ObfuscationAttribute
#endif

using System.Security.Policy;

namespace CryptoGuard
{
#if USE_OBFUSCATION_ATTTRIBUTES
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif
    internal class KeyDerivationHelper
    {
#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES

        public static byte[] DeriveKey(string rootNode, byte[] data)
        {

            Licensing.HardwareLicenseProvider.PasswordDeriver deriver = new Licensing.HardwareLicenseProvider.PasswordDeriver(rootNode);

            byte[] encryptedData = deriver.Transform(data);

            return encryptedData;
        }
    }
}
