using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Security.Cryptography;

#if USE_OBFUSCATION_ATTTRIBUTES
using System.Reflection; // For ObfuscationAttribute
#endif

namespace CryptoGuard
{
#if USE_OBFUSCATION_ATTTRIBUTES
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif
    internal class AesCipher
    {
#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES
        internal static byte[] OutputBuffer = new byte[] { };

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES
        public static bool ValidateBlob(byte[] shw)
        {
            lock (Licensing.HardwareLicenseProvider.SyncRoot)
            {
                var sdc = new Licensing.HardwareLicenseProvider().Execute(null, Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554494)), null, true, false, false, false, "", "", shw, false, true, false);

                return (sdc == null) ? false : true;
            }
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES
        public static byte[] FetchBlob(byte[] shw)
        {
            OutputBuffer = new byte[] { };

            lock (Licensing.HardwareLicenseProvider.SyncRoot)
            {
                new Licensing.HardwareLicenseProvider().Execute(null, Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554494)), null, true, false, false, false, "", "", shw, false, false, true);
                return OutputBuffer;
            }
        }
        
#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif
        public static byte[] Encrypt(byte[] encryptedMessage)
        {
            byte[] encrypted = encryptedMessage;
            Byte[] toEncrypt;

            toEncrypt = encrypted;

            SymmetricAlgorithm algorithm = EmbeddedResources.ResourceStringLoader.CreateAlgorithm();

            algorithm.Mode = CipherMode.CBC;

            ICryptoTransform descryptor = algorithm.CreateEncryptor(Licensing.HardwareLicenseProvider.CipherKey, Licensing.HardwareLicenseProvider.CipherIv);

            MemoryStream readStream = new MemoryStream();

            CryptoStream writeStream;
            writeStream = new CryptoStream(readStream, descryptor, CryptoStreamMode.Write);
            writeStream.Write(toEncrypt, 0, toEncrypt.Length);
            writeStream.FlushFinalBlock();

            encrypted = readStream.ToArray();
            readStream.Close();

            return encrypted;           
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif
        public static byte[] Decrypt(byte[] encryptedMessage)
        {
            Byte[] encrypted = encryptedMessage;
            Byte[] toDecrypt;

            try
            {
                toDecrypt = encrypted;

                SymmetricAlgorithm algorithm = EmbeddedResources.ResourceStringLoader.CreateAlgorithm();
                ICryptoTransform descryptor;
                algorithm.Mode = CipherMode.CBC;
                descryptor = algorithm.CreateDecryptor(Licensing.HardwareLicenseProvider.CipherKey, Licensing.HardwareLicenseProvider.CipherIv);

                MemoryStream readStream = new MemoryStream();
                var writeStream = new CryptoStream(readStream, descryptor, CryptoStreamMode.Write);
                writeStream.Write(toDecrypt, 0, toDecrypt.Length);
                writeStream.FlushFinalBlock();

                encrypted = readStream.ToArray();
                readStream.Close();
                writeStream.Close();
            }
            catch
            {
                return null;
            }

            return encrypted;
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES
        public static byte[] HashDefaultSecret()
        {
            return EmbeddedResources.ResourceStringLoader.ComputeHash(GetUnicodeSecretBytes());
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES
        internal static byte[] GetUnicodeSecretBytes()
        {
            return System.Text.Encoding.Unicode.GetBytes(EmbeddedResources.ResourceStringLoader.DecryptString(132));
        }
    }
}
