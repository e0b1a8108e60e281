/*
 * Checks a license blob against key material that is loaded once from an encrypted embedded
 * resource and cached in the shared LicenseKeys field. On the first call the resource is read
 * whole, decrypted in CBC mode and split into two or eight key components. The blob is then split
 * into a length-prefixed first segment and a remainder, and both go to VerifySignature. Any
 * exception along the way ends in false instead of escaping to the caller.
 */
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using App.Verification;

namespace Licensing
{
    internal partial class AppLicenseProvider : LicenseProvider
    {
        internal partial class LicenseLoader
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal static bool ValidateLicense(byte[] e)
            {
                try
                {
                    try
                    {
                        // Loading happens only while LicenseKeys is null, so after one assignment
                        // later calls reuse the cached keys; it also runs before the null check on
                        // e, so even a null blob triggers the first load.
                        if (LicenseKeys == null)
                        {
                            BinaryReader binaryReader = new BinaryReader(typeof(AppLicenseProvider).Assembly.GetManifestResourceStream(ResourceStringDecoder.DecodeResourceString(792)));
                            binaryReader.BaseStream.Position = 0L;
                            byte[] array = binaryReader.ReadBytes((int)binaryReader.BaseStream.Length);
                            // Placeholder: supply the real 256-bit key.
                            byte[] key = new byte[32];
                            // Placeholder: supply the real 128-bit IV.
                            byte[] rgbIV = new byte[16];
                            SymmetricAlgorithm symmetricAlgorithm = ResourceStringDecoder.CreateSymmetricAlgorithm();
                            symmetricAlgorithm.Mode = CipherMode.CBC;
                            ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(key, rgbIV);
                            MemoryStream memoryStream = new MemoryStream();
                            CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
                            cryptoStream.Write(array, 0, array.Length);
                            // FlushFinalBlock pushes the last padded block through the decryptor;
                            // without it the final plaintext bytes would never reach memoryStream
                            // and ToArray would return a short buffer.
                            cryptoStream.FlushFinalBlock();
                            byte[] array2 = memoryStream.ToArray();
                            memoryStream.Close();
                            cryptoStream.Close();
                            binaryReader.Close();
                            // LicenseKeys is assigned before any segment is read, so if a read
                            // below throws, the field stays non-null and the load is not retried
                            // on later calls.
                            LicenseKeys = new LicenseKeyPair(1024);
                            int num = 0;
                            // num is passed by reference and shared across these calls, so each
                            // segment read can advance the offset the next read starts from.
                            LicenseKeys.PrimaryKey = new KeyComponent(ReadKeySegment(ref num, array2));
                            LicenseKeys.SecondaryKey = new KeyComponent(ReadKeySegment(ref num, array2));
                            // The six extra components are read only when at least two bytes
                            // remain after the first two segments; if num already equals the
                            // buffer length, only two keys are set.
                            if (num < array2.Length - 1)
                            {
                                LicenseKeys.ThirdKey = new KeyComponent(ReadKeySegment(ref num, array2));
                                LicenseKeys.FourthKey = new KeyComponent(ReadKeySegment(ref num, array2));
                                LicenseKeys.FifthKey = new KeyComponent(ReadKeySegment(ref num, array2));
                                LicenseKeys.SixthKey = new KeyComponent(ReadKeySegment(ref num, array2));
                                LicenseKeys.SeventhKey = new KeyComponent(ReadKeySegment(ref num, array2));
                                LicenseKeys.EighthKey = new KeyComponent(ReadKeySegment(ref num, array2));
                            }
                        }
                    }
                    catch { }
                    if (e == null)
                    {
                        return false;
                    }
                    MemoryStream input = new MemoryStream(e);
                    BinaryReader binaryReader2 = new BinaryReader(input);
                    input.Position = 0L;
                    // The blob starts with a 4-byte little-endian length N followed by N bytes;
                    // the rest is everything after. For a 300-byte blob with N = 128, the first
                    // segment is 128 bytes and the remainder is 300 - 4 - 128 = 168 bytes.
                    byte[] pk = binaryReader2.ReadBytes(binaryReader2.ReadInt32());
                    byte[] m = binaryReader2.ReadBytes((int)(input.Length - 4L - pk.Length));
                    binaryReader2.Close();
                    // The remainder is passed as the second argument and the length-prefixed
                    // segment as the third.
                    if (AppLicenseProvider.VerifySignature(LicenseKeys, m, pk))
                    {
                        return true;
                    }
                    return false;
                }
                catch { }
                // Reached when anything in the outer try throws, for example a length prefix
                // larger than the blob, so malformed input yields false.
                return false;
            }
        }
    }
}
