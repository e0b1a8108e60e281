/*
 * Encrypts and decrypts byte arrays with a symmetric CBC cipher. The key is
 * ComponentLicenseProvider.KeyBuffer and the IV is ProductKey, so a round trip needs both to stay
 * unchanged. VerifyBytes and SaveBytes instead pass a byte array to RunCheck under the shared
 * SyncRoot lock. VerifyBytes reports success as a non-null result. SaveBytes returns ResultBuffer,
 * which it empties before the check. GetDefaultKey hashes the UTF-16 bytes of a decoded resource
 * string.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using fastJSON;
using App.Resources;
using Interop;
using Licensing;
using Startup;

/// <summary>
/// WCF service contract with a single operation that takes and returns a byte array.
/// </summary>
[ServiceContract]
[System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
public interface IBytesTransform
{
    [OperationContract]
    [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    byte[] TransformBytes(byte[] data);
}

namespace Locking
{
    internal class AesCipher
    {
        /// <summary>
        /// Output of SaveBytes. Because it is emptied on each call, a check that writes nothing
        /// yields a zero-length array rather than an earlier call's bytes.
        /// </summary>
        internal static byte[] ResultBuffer;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool VerifyBytes(byte[] dataWithoutMetaData)
        {
            lock (ComponentLicenseProvider.SyncRoot)

            {
                // Returns true only when RunCheck returns non-null. This call differs from
                // SaveBytes' call only in its last two flags.
                if (new ComponentLicenseProvider().RunCheck(null, Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554502)), null, true, false, false, false, "", "",
                   dataWithoutMetaData, false, true, false) != null)

                {
                    return true;
                }

                return false;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] SaveBytes(byte[] m)
        {
            bool isLocked = false;

            ResultBuffer = new byte[0];

            try
            {
                // The ref flag becomes true only once the lock is held. The finally block
                // therefore releases the lock only if it was taken, even when Enter itself throws.
                System.Threading.Monitor.Enter(ComponentLicenseProvider.SyncRoot, ref isLocked);
                new ComponentLicenseProvider().RunCheck(null, Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554502)), null, true, false, false, false, "", "",
                  m, false, false, true);
            }
            finally
            {
                if (isLocked) System.Threading.Monitor.Exit(ComponentLicenseProvider.SyncRoot);
            }

            return ResultBuffer;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] EncryptBytes(byte[] bytes)
        {
            byte[] encrypted;

            using (var transform = KeyValidator.CreateAlgorithm())
            {
                // KeyBuffer serves as the key and ProductKey as the IV. DecryptBytes must be given
                // the same pair.
                transform.Mode = System.Security.Cryptography.CipherMode.CBC;

                var encryptor = transform.CreateEncryptor(ComponentLicenseProvider.KeyBuffer, ComponentLicenseProvider.ProductKey);

                var ms = new MemoryStream();
                var cs = new System.Security.Cryptography.CryptoStream(ms, encryptor, System.Security.Cryptography.CryptoStreamMode.Write);

                // A null array throws here. Unlike DecryptBytes, this method has no catch.
                cs.Write(bytes, 0, bytes.Length);
                // Writes the padded final block. Without it, ms would lack the last block, and
                // decryption would then fail.
                cs.FlushFinalBlock();

                encrypted = ms.ToArray();
                ms.Close();
            }

            return encrypted;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] DecryptBytes(byte[] data)
        {
            try
            {
                byte[] encrypted = data;

                using (var transform = KeyValidator.CreateAlgorithm())
                {
                    transform.Mode = System.Security.Cryptography.CipherMode.CBC;

                    var encryptor = transform.CreateDecryptor(ComponentLicenseProvider.KeyBuffer, ComponentLicenseProvider.ProductKey);

                    var ms = new MemoryStream();
                    var cs = new System.Security.Cryptography.CryptoStream(ms, encryptor, System.Security.Cryptography.CryptoStreamMode.Write);

                    cs.Write(encrypted, 0, encrypted.Length);
                    // In decrypt mode, this step removes padding and throws if the padding is
                    // invalid, as happens with a wrong key or truncated data.
                    cs.FlushFinalBlock();

                    var decrypted = ms.ToArray();
                    ms.Close();
                    cs.Close();

                    return decrypted;
                }
            }

            catch
            {
                return null;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] GetDefaultKey()
        {
            // The key length is whatever HashKey produces, whatever the length of the source
            // string.
            return KeyValidator.HashKey(GetKeyMaterial());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static byte[] GetKeyMaterial()
        {
            // Encoding.Unicode is little-endian UTF-16, so each character of the decoded string
            // becomes two bytes.
            return Encoding.Unicode.GetBytes(KeyValidator.DecodeResourceString(64));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public AesCipher()
        {
            Bootstrapper.Initialize();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        static AesCipher()
        {
            Bootstrapper.Initialize();
            // Starts as an empty array so that SaveBytes never returns null.
            ResultBuffer = new byte[0];
        }

        internal static bool AlwaysTrueCipher()
        {
            return true;
        }

        internal static bool AlwaysFalseCipher()
        {
            return false;
        }
    }
}

internal class Lookups
{
    /// <summary>
    /// Static string-to-int map. It stays null until something assigns it.
    /// </summary>
    internal static Dictionary<string, int> NameIndex;
}
