/*
 * Moves license bytes to and from storage, and encrypts or decrypts them. Save and load both call
 * LicenseKeyProvider.Execute while holding LicenseKeyProvider.SyncRoot, and the load passes its
 * result back through the shared static CachedLicenseData. Encryption and decryption use the
 * EmbeddedPayloadDecryptor algorithm in CBC mode with the provider's key and IV, so one reverses
 * the other only under that same key pair. LicenseCipher hands its work to a named
 * ActivationClient.
 */
using System.ServiceModel;
using System.Security.Cryptography;
using Serilog;
using LiteDB;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Common;
using System.Management;
using System.Windows.Forms;
using Licensing2;
using App.Crypto;

namespace Licensing
{
    class LicenseCrypto
    {
        
        
        /// <summary>
        /// Returns true when Execute gives a non-null result. The lock serializes this call with
        /// every other Execute run on SyncRoot.
        /// </summary>
        public static bool SaveLicenseData(byte[] data)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (new LicenseKeyProvider().Execute(null, typeof(LicenseOperation), null, true, false, false, false, "", "", data, false, true, false) != null)
                {
                    return true;
                }
                return false;
            }
        }
        
        
        internal static byte[] CachedLicenseData;
        
        
        /// <summary>
        /// Returns CachedLicenseData as it stands after Execute, so if nothing assigns it during
        /// the call the caller gets an empty array, not null. Its arguments differ from
        /// SaveLicenseData only in the last two flags.
        /// </summary>
        public static byte[] LoadLicenseData(byte[] data)
        {
            CachedLicenseData = new byte[0];

            lock (LicenseKeyProvider.SyncRoot)
            {
                new LicenseKeyProvider().Execute(null, typeof(LicenseOperation), null, true, false, false, false, "", "", data, false, false, true);
            }
            return CachedLicenseData;
        }
        
        
        public static byte[] EncryptLicenseData(byte[] data)
        {
            byte[] result = new byte[0]; 
            byte[] input = data;
            
            var provider = EmbeddedPayloadDecryptor.CreateAlgorithm();

            provider.Mode = System.Security.Cryptography.CipherMode.CBC;
            
            var encryptor = provider.CreateEncryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv);
            var memoryStream = new System.IO.MemoryStream();
            var cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write);

            cryptoStream.Write(input, 0, input.Length);
            // FlushFinalBlock writes the last padded block, without which ToArray would miss the
            // tail of the ciphertext. Unlike DecryptLicenseData, exceptions here reach the caller.
            cryptoStream.FlushFinalBlock();
            result = memoryStream.ToArray();
            
            memoryStream.Close();
            return result;
        }
        
        
        public static byte[] DecryptLicenseData(byte[] data)
        {
            // Any failure, such as null input or ciphertext that does not decrypt, is caught and
            // turned into a null return, so callers must check for null.
            try
            {
                var input = data; 
                var provider = EmbeddedPayloadDecryptor.CreateAlgorithm();
                
                provider.Mode = System.Security.Cryptography.CipherMode.CBC;
                
                var decryptor = provider.CreateDecryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv);
                var memoryStream = new System.IO.MemoryStream();
                var cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Write);

                cryptoStream.Write(input, 0, input.Length);
                cryptoStream.FlushFinalBlock();
                var decryptedBytes = memoryStream.ToArray();
                
                memoryStream.Close();
                cryptoStream.Close();

                return decryptedBytes;
            }
            catch
            {
                return null;
            }
        }
        
        
        public static byte[] GetLicenseSeedBytes()
        {
            return EmbeddedPayloadDecryptor.Transform(GetUnicodeSeedBytes());
        }
        
        
        internal static byte[] GetUnicodeSeedBytes()
        {
            // Encoding.Unicode is little-endian UTF-16, so each character becomes two bytes before
            // Transform sees them.
            return System.Text.Encoding.Unicode.GetBytes("591j146j599h262f238k339i322n353l.418l146k591l338h555g234h519f582l230j379m361i537j309l146j540h405l395k372f590i");
        }

        /// <summary>
        /// Makes sure CachedLicenseData is non-null before the class is first used.
        /// </summary>
        static LicenseCrypto()
        {
            CachedLicenseData = new byte[0];
        }        
    }
    class LicenseCipher
    {
        
        
        public static byte[] ApplyNamedCipher(string name, byte[] data)
        {
            // The name selects the client, and its ActivateLicense result is returned unchanged.
            LicenseKeyProvider.ActivationClient client = new LicenseKeyProvider.ActivationClient(name);
            return client.ActivateLicense(data);
        }
    }
}
