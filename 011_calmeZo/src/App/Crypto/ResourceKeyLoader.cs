using System;
using System.IO;
using System.Security.Cryptography;

namespace App.Crypto
{
    internal partial class ResourceKeyLoader
    {
        /// <summary>
        /// NoInlining keeps the JIT from folding this method into its callers, so it always runs as
        /// its own call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static bool LoadEmbeddedKey(int e)
        {
            // Decryption runs only while oh is empty; later calls reuse the cached plaintext.
            if (oh.Length == 0)
            {
                var assembly = typeof(ResourceKeyLoader).Assembly;
                var reader = new BinaryReader(assembly.GetManifestResourceStream("74295dcc-f1f4-4ab8-aac6-cbc5db4ddd03"));
                reader.BaseStream.Position = 0L;
                var encrypted = reader.ReadBytes((int)reader.BaseStream.Length);

                var key = new byte[32]; // key placeholder
                var iv = new byte[16]; // IV placeholder

                var publicKeyToken = typeof(ResourceKeyLoader).Assembly.GetName().GetPublicKeyToken();
                if (publicKeyToken != null && publicKeyToken.Length > 0)
                {
                    // Token bytes fill the odd IV slots 1, 3, …, 15 and the even slots stay zero;
                    // token byte 0 lands in iv[1] and byte 7 in iv[15].
                    for (var i = 0; i < 8; i++)
                    {
                        iv[i * 2 + 1] = publicKeyToken[i];
                    }
                }

                SymmetricAlgorithm algorithm = pc();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);

                var output = new MemoryStream();
                var cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(encrypted, 0, encrypted.Length);
                // The final block and its padding are written only here, so this must come before
                // ToArray.
                cryptoStream.FlushFinalBlock();
                oh = output.ToArray();

                output.Close();
                cryptoStream.Close();
                reader.Close();
            }

            if (og.Length == 0)
            {
                og = pp(pk(typeof(ResourceKeyLoader).Assembly).ToString());
            }

            var offset = 0;
            try
            {
                var offsetBytes = new byte[4];
                // If e is not followed by four bytes, offset stays 0.
                offsetBytes[0] = oh[e];
                offsetBytes[1] = oh[e + 1];
                offsetBytes[2] = oh[e + 2];
                offsetBytes[3] = oh[e + 3];
                // BitConverter uses the machine's byte order.
                offset = BitConverter.ToInt32(offsetBytes, 0);
            }
            catch { }

            try
            {
                // An out-of-range offset throws, is caught, and yields false.
                if (og[offset] == 128)
                {
                    return true;
                }
            }
            catch { }

            return false;
        }
    }
}
