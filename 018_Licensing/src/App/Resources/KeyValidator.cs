/*
 * Checks a value keyed by the int argument e. On first use it reads an embedded manifest resource
 * and decrypts it in CBC mode, using an IV whose odd bytes come from the assembly's public key
 * token, then caches the plaintext in ik. It reads a 32-bit index from that buffer at offset e and
 * returns true only when ij at that index equals 128.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;

namespace App.Resources
{
    internal partial class KeyValidator
    {
        private static readonly byte[] KeyPlaceholder = new byte[32];
        private static readonly byte[] IvPlaceholder = new byte[16];

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsKeyValid(int e)
        {
            // Decryption runs only while ik is empty, so later calls reuse the cached buffer.
            if (ik.Length == 0)
            {
                BinaryReader reader = new BinaryReader(typeof(KeyValidator).Assembly.GetManifestResourceStream("82d92a00-2373-4776-8fce-29dda7db801f"));
                reader.BaseStream.Position = 0L;
                byte[] encrypted = reader.ReadBytes((int)reader.BaseStream.Length);

                byte[] key = KeyPlaceholder;
                byte[] iv = new byte[16];
                // Copying into a fresh array keeps the shared IvPlaceholder unchanged between
                // calls.
                IvPlaceholder.CopyTo(iv, 0);

                byte[] token = typeof(KeyValidator).Assembly.GetName().GetPublicKeyToken();
                if (token != null && token.Length > 0)
                {
                    // The token's eight bytes fill IV positions 1, 3, …, 15, so token[0] lands in
                    // iv[1].
                    for (int i = 0; i < 8; i++)
                    {
                        iv[i * 2 + 1] = token[i];
                    }
                }

                SymmetricAlgorithm algorithm = jf();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream crypto = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                crypto.Write(encrypted, 0, encrypted.Length);
                // FlushFinalBlock must run before ToArray so the last block is decrypted and its
                // padding removed.
                crypto.FlushFinalBlock();
                ik = output.ToArray();
                output.Close();
                crypto.Close();
                reader.Close();
            }

            if (ij.Length == 0)
            {
                ij = js(jn(typeof(KeyValidator).Assembly).ToString());
            }

            int index = 0;
            try
            {
                // If e is out of range, the empty catch leaves index at 0.
                index = BitConverter.ToInt32(ik, e);
            }
            catch
            {
            }

            try
            {
                // An out-of-range index throws, is caught, and falls through to false.
                if (ij[index] == 128)
                {
                    return true;
                }
            }
            catch
            {
            }
            return false;
        }
    }
}
