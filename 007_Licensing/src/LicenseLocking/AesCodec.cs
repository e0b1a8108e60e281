/*
 * Moves byte buffers through the IBlobService call path and encrypts or decrypts them in CBC mode
 * with byte arrays held on RuntimeLicenseProvider. StoreBlob and PersistData both lock
 * RuntimeLicenseProvider.SyncRoot and differ only in which trailing flag they set. StoreBlob
 * reports whether the call returned non-null, while PersistData returns the static ResultBuffer it
 * emptied beforehand. EncryptAes and DecryptAes run the same stream pipeline in opposite
 * directions, and DecryptAes turns any failure into null. GetSeed derives bytes from a looked-up
 * string encoded as UTF-16.
 */
using App.Resources2;
using Licensing;
using System.Linq;
using System.Text;
using System.Runtime.CompilerServices;

namespace LicenseLocking
{
    class AesCodec
    {
        /// <summary>
        /// Output slot for PersistData. It is set to an empty array before each call, so a caller
        /// gets an empty array if nothing fills it during the call.
        /// </summary>
        internal static byte[] ResultBuffer;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public AesCodec()
        {
            f.Bootstrap.Initialize();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        static AesCodec()
        {
            f.Bootstrap.Initialize();
            ResultBuffer = new byte[0];
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool StoreBlob(byte[] data)
        {
            lock (RuntimeLicenseProvider.SyncRoot)
            {
                // Sets the second-to-last flag and passes the data. Returns true only when the
                // service call returns a non-null object.
                return new RuntimeLicenseProvider().CallService(null, typeof(IBlobService), null, true, false, false, false, "", "", data, false, true, false) != null;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] PersistData(byte[] data)
        {
            ResultBuffer = new byte[0];
            lock (RuntimeLicenseProvider.SyncRoot)
            {
                // Same call as StoreBlob except that the last flag is set instead. The return
                // value is discarded, and the result is read from ResultBuffer.
                new RuntimeLicenseProvider().CallService(null, typeof(IBlobService), null, true, false, false, false, "", "", data, false, false, true);
            }
            return ResultBuffer;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] EncryptAes(byte[] data)
        {
            byte[] input = data;
            System.Security.Cryptography.SymmetricAlgorithm algorithm = EmbeddedStringLoader.CreateCipher();
            algorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
            // CreateEncryptor takes the key first and the IV second, so ResultBytes is the key and
            // KeyBytes the IV. DecryptAes passes the same pair in the same order, which it must do
            // to recover the input.
            System.Security.Cryptography.ICryptoTransform encryptor = algorithm.CreateEncryptor(RuntimeLicenseProvider.ResultBytes, RuntimeLicenseProvider.KeyBytes);
            System.IO.MemoryStream stream = new System.IO.MemoryStream();
            System.Security.Cryptography.CryptoStream cryptoStream = new System.Security.Cryptography.CryptoStream((System.IO.Stream)stream, encryptor, System.Security.Cryptography.CryptoStreamMode.Write);
            cryptoStream.Write(input, 0, input.Length);
            // Writes the final, padded block. With 16-byte blocks and PKCS7 padding, for example,
            // 20 input bytes only become the full 32-byte output after this call.
            cryptoStream.FlushFinalBlock();
            byte[] result = stream.ToArray();
            stream.Close();
            return result;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] DecryptAes(byte[] data)
        {
            // Any exception, including one from null input or a padding mismatch caused by wrong
            // key material or truncated data, returns null instead of propagating, so callers must
            // check for null.
            try
            {
                byte[] input = data;
                System.Security.Cryptography.SymmetricAlgorithm algorithm = EmbeddedStringLoader.CreateCipher();
                algorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
                System.Security.Cryptography.ICryptoTransform decryptor = algorithm.CreateDecryptor(RuntimeLicenseProvider.ResultBytes, RuntimeLicenseProvider.KeyBytes);
                System.IO.MemoryStream stream = new System.IO.MemoryStream();
                System.Security.Cryptography.CryptoStream cryptoStream = new System.Security.Cryptography.CryptoStream((System.IO.Stream)stream, decryptor, System.Security.Cryptography.CryptoStreamMode.Write);
                cryptoStream.Write(input, 0, input.Length);
                cryptoStream.FlushFinalBlock();
                byte[] result = stream.ToArray();
                stream.Close();
                cryptoStream.Close();
                return result;
            }
            catch
            {
                return null;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] GetSeed()
        {
            // The UTF-16 bytes of the looked-up string go through DeriveBytes, and the output
            // length and content depend on that method.
            return EmbeddedStringLoader.DeriveBytes(GetUnicodeSeed());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] GetUnicodeSeed()
        {
            // Encoding.Unicode is UTF-16 little-endian, two bytes per character, so a 10-character
            // string yields 20 bytes.
            return System.Text.Encoding.Unicode.GetBytes(EmbeddedStringLoader.LookupString(208));
        }

        internal static bool IsAlwaysTrue()
        {
            return true;
        }

        internal static bool IsAlwaysFalse()
        {
            return false;
        }
    }
}
