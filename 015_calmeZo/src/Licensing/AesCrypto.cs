/*
 * Provides licence helpers built on LicenseGuard. Verify and Persist each make one
 * LicenseGuard.Run call under LicenseGuard.SyncRoot, with different flag sets. Verify reads only
 * whether the result is null. Persist reads its result from the static KeyBuffer after the run.
 * Encrypt and Decrypt use an algorithm from EmbeddedResourceDecryptor in CBC mode, keyed with
 * LicenseGuard.KeyMaterial and IvBytes. DefaultKey derives a key from a resource string.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using System.IO;
using App.Resources2;
using Licensing2;

namespace Licensing
{
    class AesCrypto
    {
        /// <summary>
        /// Persist empties this buffer before its guarded run and returns it afterwards, so it
        /// returns whatever the run stored here.
        /// </summary>
        internal static byte[] KeyBuffer;
        
        
        static AesCrypto()
        {
            KeyBuffer = new byte[] { };
        }
        
        

        
        public static bool Verify(byte[] e)
        {
            // This is the same lock that Persist and the SettingsStore methods take, so their runs
            // and the static fields read after them do not interleave.
            lock (LicenseGuard.SyncRoot)
            {
                // Only a null result counts as failure; any other return value, whatever it holds,
                // gives true.
                if (new LicenseGuard().Run(null, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554505)), null, true, false,
                    false, false, "", "", e, false, true, false) == null)
                {
                    return false;
                }

                return true;
            }
        }

        public static byte[] Persist(byte[] e)
        {
            KeyBuffer = new byte[0];
            lock (LicenseGuard.SyncRoot)
            {
                new LicenseGuard().Run(null, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554505)), null, true, false, false,
                    false, "", "", e, false, false, true);
            }

            // If the run stores nothing here, the caller gets an empty array, not null.
            return KeyBuffer;
        }


        public static byte[] Encrypt(byte[] e)
        {
            SymmetricAlgorithm gbc = EmbeddedResourceDecryptor.CreateAlgorithm();
            // Encrypt and Decrypt must use the same mode, key and IV for data to round-trip;
            // padding stays as CreateAlgorithm leaves it.
            gbc.Mode = CipherMode.CBC;
            ICryptoTransform transform = gbc.CreateEncryptor(LicenseGuard.KeyMaterial, LicenseGuard.IvBytes);
            MemoryStream memoryStream = new MemoryStream();
            CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
            cryptoStream.Write(e, 0, e.Length);
            // Writes the final block; without this the output would lack its last block.
            cryptoStream.FlushFinalBlock();
            e = memoryStream.ToArray();
            memoryStream.Close();
            return e;
        }

        public static byte[] Decrypt(byte[] e)
        {
            try
            {
                byte[] gbfia = e;
                SymmetricAlgorithm gbc = EmbeddedResourceDecryptor.CreateAlgorithm();
                gbc.Mode = CipherMode.CBC;
                ICryptoTransform transform = gbc.CreateDecryptor(LicenseGuard.KeyMaterial, LicenseGuard.IvBytes);
                MemoryStream memoryStream = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
                cryptoStream.Write(gbfia, 0, gbfia.Length);
                cryptoStream.FlushFinalBlock();
                e = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                return e;
            }
            catch
            {
                // Any failure, such as input that is not a whole number of blocks or that does not
                // decrypt cleanly under this key and IV, gives null instead of throwing, so
                // callers must check for null.
                return null;
            }
        }

        public static byte[] DefaultKey()
        {
            // The key comes from DeriveKey applied to the UTF-16 little-endian bytes of resource
            // string 348.
            return EmbeddedResourceDecryptor.DeriveKey(EncodeDefaultPhrase());
        }

        internal static byte[] EncodeDefaultPhrase()
        {
            return Encoding.Unicode.GetBytes(EmbeddedResourceDecryptor.GetString(348));
        }
    }
}
