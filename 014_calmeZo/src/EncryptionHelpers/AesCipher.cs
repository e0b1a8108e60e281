/*
 * Wraps byte-level operations around a shared lock and a symmetric cipher. TryStoreBytes and
 * ProcessBytes both call lj under LicenseKeyProvider.SyncRoot, each with a different set of flags.
 * Encrypt and Decrypt run CBC transforms with the key and IV held by LicenseKeyProvider.
 * GetDefaultKey passes a UTF-16 encoded embedded string through fq.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using f;
using Licensing;
using Resources;

namespace EncryptionHelpers
{
    internal class AesCipher
    {
        /// <summary>
        /// Shared by every caller: ProcessBytes resets it, then returns whatever it holds once lj
        /// returns.
        /// </summary>
        internal static byte[] ResultBytes = new byte[0];
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool TryStoreBytes(byte[] data)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                // A null result from lj counts as failure; any other object yields true.
                if (new LicenseKeyProvider().lj(null, Type.GetTypeFromHandle(TypeTokenResolver.e53w34m968awCm9P85taUZe(33554496)), null, true, false, false, false, "", "", data, false, true, false) == null)
                    return false;
                return true;
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] ProcessBytes(byte[] data)
        {
            // Cleared first, so a call that sets nothing returns an empty array rather than the
            // previous caller's bytes.
            ResultBytes = new byte[0];
            lock (LicenseKeyProvider.SyncRoot)
            {
                new LicenseKeyProvider().lj(null, Type.GetTypeFromHandle(TypeTokenResolver.e53w34m968awCm9P85taUZe(33554496)), null, true, false, false, false, "", "", data, false, false, true);
            }
            return ResultBytes;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Encrypt(byte[] data)
        {
            byte[] r = data;
            byte[] plainBytes = r;
            SymmetricAlgorithm objAES = EmbeddedStringReader.fp();
            objAES.Mode = CipherMode.CBC;
            ICryptoTransform s = objAES.CreateEncryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv);
            MemoryStream ms = new MemoryStream();
            CryptoStream cs = new CryptoStream(ms, s, CryptoStreamMode.Write);
            cs.Write(plainBytes, 0, plainBytes.Length);
            // Flushing writes the last padded block into ms; reading ms before this would drop the
            // tail of the output.
            cs.FlushFinalBlock();
            r = ms.ToArray();
            ms.Close();
            return r;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Decrypt(byte[] data)
        {
            MemoryStream ms = null;
            CryptoStream cs = null;
            byte[] decryptedBytes = null;
            byte[] temp;
            SymmetricAlgorithm objAES;
            ICryptoTransform s;
            try
            {
                temp = data;
                objAES = EmbeddedStringReader.fp();
                objAES.Mode = CipherMode.CBC;
                // Uses the same key, IV and mode as Encrypt, so bytes produced by Encrypt come
                // back here as the original input.
                s = objAES.CreateDecryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv);
                ms = new MemoryStream();
                cs = new CryptoStream(ms, s, CryptoStreamMode.Write);
                cs.Write(temp, 0, temp.Length);
                cs.FlushFinalBlock();
                decryptedBytes = ms.ToArray();
                ms.Close();
                cs.Close();
                return decryptedBytes;
            }
            catch
            {
                // Any failure, such as a wrong key or bad padding surfacing in FlushFinalBlock,
                // returns null instead of throwing, so callers have to check for null.
                return null;
            }

        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] GetDefaultKey()
        {
            return EmbeddedStringReader.fq(GetDefaultKeyBytes());
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] GetDefaultKeyBytes()
        {
            return System.Text.Encoding.Unicode.GetBytes(EmbeddedStringReader.ft(72));
        }
    }
}
