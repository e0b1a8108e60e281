/*
 * Provides the license type, the validator type, the RSA signature check and the big-integer byte
 * conversion used by AppLicenseProvider. LicenseValidator is tied to the provider through
 * LicenseProviderAttribute, and PendingLicense is a minimal License that carries a key string.
 * LicenseKeyPair loads RSA key components from XML or RSAParameters, storing each one as a
 * KeyComponent. It verifies signatures by raising the signature to the public exponent and
 * checking the recovered block for PKCS#1 v1.5 type 1 padding, a fixed prefix and a 16-byte hash.
 * All modular arithmetic is done by KeyComponent's comparison operator and ModPow.
 */
using System;
using System.Linq;

namespace Licensing
{
    internal partial class AppLicenseProvider : System.ComponentModel.LicenseProvider
    {
        /// <summary>
        /// LicenseManager.Validate reads this attribute to find AppLicenseProvider and asks it for
        /// a license for this type, throwing LicenseException when the provider returns none.
        /// </summary>
        [System.ComponentModel.LicenseProvider(typeof(AppLicenseProvider))]
        private class LicenseValidator
        {
            private void ValidateLicense()
            {
                System.ComponentModel.LicenseManager.Validate(typeof(LicenseValidator));
            }
        }

        /// <summary>
        /// A License that only reports the key text it was built with, alongside the instance it
        /// was issued for.
        /// </summary>
        private class PendingLicense : System.ComponentModel.License
        {
            object licensedInstance;
            string keyText;

            public PendingLicense(object instance, string key)
            {
                licensedInstance = instance;
                keyText = key;
            }

            public override string LicenseKey => keyText;

            public override void Dispose()
            {
                /* Nothing for us to dispose. */
            }
        }

        /// <summary>
        /// RSA subclass doing raw modular exponentiation on KeyComponent values instead of using a
        /// platform key container; operations need Modulus and the matching exponent to be loaded
        /// first.
        /// </summary>
        internal class LicenseKeyPair : System.Security.Cryptography.RSA
        {
            private const int SignatureBlockType = 1;
            private const int EncryptionBlockType = 2;
            /// <summary>
            /// Eighteen bytes: together with a 16-byte hash they make up the 34 bytes the verifier
            /// requires after the padding's zero separator.
            /// </summary>
            internal static byte[] DigestInfoPrefix = {0x30, 0x20, 0x30, 0x0c, 0x06, 0x08, 0x2a, 0x86, 0x48, 0x86, 0xf7, 0x0d, 0x02, 0x00,

            0x05, 0x00, 0x04, 0x10 };

            /// <summary>
            /// Key size in bytes, which is the exact length every block passed to PublicEncrypt and
            /// PrivateDecrypt must have.
            /// </summary>
            internal int KeySizeInBytes;

            internal KeyComponent Modulus;
            internal KeyComponent PublicExponent;

            /// <summary>
            /// Private components stay null for a public-only key; ExportParameters with private
            /// output then fails on the first null.
            /// </summary>
            internal KeyComponent PrimeP;
            internal KeyComponent PrimeQ;
            internal KeyComponent DpExponent;
            internal KeyComponent DqExponent;
            internal KeyComponent CrtCoefficient;
            internal KeyComponent PrivateExponent;

            /// <summary>
            /// 0x800 bits is 2048, so KeySizeInBytes becomes 256.
            /// </summary>
            public LicenseKeyPair()
                : this(0x800)
            {
            }

            public LicenseKeyPair(int keySize)
            {
                KeySizeInBytes = keySize / 8;
            }

            /// <summary>
            /// Parses an RSA key XML document whose elements hold base64 big-endian numbers,
            /// matching element names case-insensitively.
            /// </summary>
            public override void FromXmlString(string xml)
            {
                System.IO.StringReader stringReader = new System.IO.StringReader(xml);
                System.Xml.XmlTextReader reader = new System.Xml.XmlTextReader(stringReader);
                // With no resolver, parsing never fetches external entities or DTDs.
                reader.XmlResolver = null;

                // Clearing all components first means any element absent from the XML leaves that
                // component null instead of keeping a value from an earlier key.
                Modulus = PublicExponent = PrimeP = PrimeQ = DpExponent = DqExponent = CrtCoefficient = PrivateExponent = null;

                while (true)
                {
                    // MoveToContent skips whitespace, comments and declarations; None means the
                    // input is exhausted, which ends parsing normally.
                    System.Xml.XmlNodeType nodeType = reader.MoveToContent();
                    switch (nodeType)
                    {
                        case System.Xml.XmlNodeType.None:
                            return;

                        case System.Xml.XmlNodeType.Element:
                            System.String elementName = reader.Name;
                            // Each helper consumes the element's text only when its name matches,
                            // so the first match wins and the loop moves on.
                            if (ReadBigNumberElement(reader, elementName, "Modulus", ref Modulus))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "Exponent", ref PublicExponent))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "P", ref PrimeP))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "Q", ref PrimeQ))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "DP", ref DpExponent))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "DQ", ref DqExponent))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "InverseQ", ref CrtCoefficient))
                                continue;

                            if (ReadBigNumberElement(reader, elementName, "D", ref PrivateExponent))
                                continue;

                            // Any other element, such as the enclosing root, has its text read and
                            // discarded so the reader advances.
                            reader.ReadString();
                            continue;

                        case System.Xml.XmlNodeType.EndElement:
                            reader.ReadEndElement();
                            continue;

                        default:
                            // Any other node type, for example stray text at element level, makes
                            // the whole import fail.
                            throw new System.ArgumentException();
                    }
                }
            }

            /// <summary>
            /// Modulus and Exponent are always wrapped, so a null in either throws; the private
            /// fields are copied only when present, so a public key imports cleanly.
            /// </summary>
            public override void ImportParameters(System.Security.Cryptography.RSAParameters parameters)
            {
                Modulus = new KeyComponent(parameters.Modulus);
                PublicExponent = new KeyComponent(parameters.Exponent);
                PrimeP = !object.ReferenceEquals(parameters.P, null) ? new KeyComponent(parameters.P) : null;
                PrimeQ = !object.ReferenceEquals(parameters.Q, null) ? new KeyComponent(parameters.Q) : null;
                DpExponent = !object.ReferenceEquals(parameters.DP, null) ? new KeyComponent(parameters.DP) : null;
                DqExponent = !object.ReferenceEquals(parameters.DQ, null) ? new KeyComponent(parameters.DQ) : null;
                CrtCoefficient = !object.ReferenceEquals(parameters.InverseQ, null) ? new KeyComponent(parameters.InverseQ) : null;
                PrivateExponent = !object.ReferenceEquals(parameters.D, null) ? new KeyComponent(parameters.D) : null;
            }

            /// <summary>
            /// Returns the stored big-endian forms; asking for private parameters on a key without
            /// them throws on the null component.
            /// </summary>
            public override System.Security.Cryptography.RSAParameters ExportParameters(bool includePrivateParameters)
            {
                System.Security.Cryptography.RSAParameters parameters = new System.Security.Cryptography.RSAParameters();

                parameters.Modulus = Modulus.GetBytes();
                parameters.Exponent = PublicExponent.GetBytes();
                if (includePrivateParameters)
                {
                    parameters.P = PrimeP.GetBytes();
                    parameters.Q = PrimeQ.GetBytes();
                    parameters.DP = DpExponent.GetBytes();
                    parameters.DQ = DqExponent.GetBytes();
                    parameters.InverseQ = CrtCoefficient.GetBytes();
                    parameters.D = PrivateExponent.GetBytes();
                }
                return parameters;
            }

            /// <summary>
            /// Raw RSA with the public exponent: the input is read as a big-endian integer, which
            /// must be exactly the key size in bytes and below the modulus.
            /// </summary>
            public byte[] PublicEncrypt(byte[] data)
            {
                if (data.Length != KeySizeInBytes)
                {
                    throw new System.ArgumentException("Expected data to be {0} bytes in length.");
                }

                if (object.ReferenceEquals(Modulus, null))
                {
                    throw new System.ArgumentException("Missing modulus.");
                }

                KeyComponent value = new KeyComponent(data);
                if (value >= Modulus)
                {
                    throw new System.ArgumentException("Block encryption value must be less than modulus.");
                }

                value = value.ModPow(PublicExponent, Modulus);

                var result = value.GetBytes();

                // The byte form of the result can be shorter than the key when it has leading zero
                // bytes, so it is left-padded back to KeySizeInBytes.
                return PadToLength(result, KeySizeInBytes);
            }

            /// <summary>
            /// Same raw operation as PublicEncrypt, but with the private exponent.
            /// </summary>
            public byte[] PrivateDecrypt(byte[] data)
            {
                if (data.Length != KeySizeInBytes)
                {
                    throw new System.ArgumentException("Expected data to be {0} bytes in length.");
                }

                if (object.ReferenceEquals(PrivateExponent, null))
                {
                    throw new System.ArgumentException("Missing private key.");
                }

                KeyComponent value = new KeyComponent(data);
                if (value >= Modulus)
                {
                    throw new System.ArgumentException("Block encryption value must be less than modulus.");
                }

                value = value.ModPow(PrivateExponent, Modulus);

                var result = value.GetBytes();

                return PadToLength(result, KeySizeInBytes);
            }

            /// <summary>
            /// Checks a PKCS#1 v1.5 signature: the recovered block must be 00 01, then FF bytes,
            /// then 00, then exactly 34 bytes of prefix plus hash. For a 256-byte key that is 2 +
            /// 219 + 1 + 34 bytes.
            /// </summary>
            public bool VerifyPkcs1Signature(byte[] hash, byte[] signature)
            {
                var signatureLength = signature.Length;

                if (signatureLength != KeySizeInBytes)
                {
                    return false;
                }

                // Recovering the block with the public exponent also rejects signatures whose
                // value is not below the modulus, by throwing rather than returning false.
                byte[] block = PublicEncrypt(signature);

                if (block[0] != 0 || block[1] != 1)
                {
                    return false;
                }

                // The scan stops one byte before the end so a separator is never accepted at the
                // last position.
                for (int blockLength = block.Length, index = 2; index < blockLength - 1; index++)
                {
                    byte current = block[index];
                    if (current == 0)
                    {
                        index++;
                        int remaining = blockLength - index;
                        // Example: with 256 bytes and the separator at index 221, index becomes
                        // 222 and 256 - 222 = 34. Any other remaining length fails.
                        if (remaining == 34)
                        {
                            // The block byte at offset 13 of the trailing data must be 0x05. It is
                            // then zeroed so the prefix comparison, whose byte 13 is zero, can
                            // match.
                            if (block[index + 13] != 0x05)
                            {
                                return false;
                            }
                            block[index + 13] = 0x00;

                            if (!MatchBytes(block, index, DigestInfoPrefix, 0, DigestInfoPrefix.Length))
                            {
                                return false;
                            }
                            // Only the first 16 bytes of hash are compared, so a shorter hash
                            // array throws instead of returning false.
                            return MatchBytes(block, index + DigestInfoPrefix.Length, hash, 0, 16);
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else if (current != 0xFF)
                    {
                        // A padding byte that is neither FF nor the zero separator makes the block
                        // invalid.
                        break;
                    }
                }

                return false;
            }

            /// <summary>
            /// Computes the digest with the external decoder helper and checks the signature
            /// against it.
            /// </summary>
            public bool VerifyHash(byte[] data, byte[] signature)
            {
                var digest = App.Verification.ResourceStringDecoder.ComputeDigest(data);
                return VerifyPkcs1Signature(digest, signature);
            }

            // Virtuals from RSA
            public override byte[] EncryptValue(byte[] rgb)
            {
                return PublicEncrypt(rgb);
            }
            public override byte[] DecryptValue(byte[] rgb)
            {
                return PrivateDecrypt(rgb);
            }

            public override string KeyExchangeAlgorithm
            {
                get { return "NativeRSAPKCS1"; }
            }

            public override string SignatureAlgorithm
            {
                get { return "http://www.w3.org/2000/09/xmldsig#rsa-sha1"; }
            }

            /// <summary>
            /// Reports the size in bits, for example 256 bytes &lt;&lt; 3 = 2048. The size is fixed
            /// at construction and cannot be changed through this setter.
            /// </summary>
            public override int KeySize
            {
                get { return KeySizeInBytes << 3; }
                set { throw new System.ArgumentException(); }
            }

            /// <summary>
            /// Drops every key component reference; no other resources are held.
            /// </summary>
            protected override void Dispose(bool disposing)
            {
                Modulus = PublicExponent = PrimeP = PrimeQ = DpExponent = DqExponent = CrtCoefficient = PrivateExponent = null;
            }

            /// <summary>
            /// Byte-by-byte comparison; the caller must make sure both ranges lie within their
            /// arrays.
            /// </summary>
            private bool MatchBytes(byte[] left, int leftOffset, byte[] right, int rightOffset, int count)
            {
                for (int i = 0; i < count; i++)
                {
                    if (left[i + leftOffset] != right[i + rightOffset])
                        return false;
                }

                return true;
            }

            /// <summary>
            /// Left-pads with zeros to a big-endian length. For example, 254 input bytes and a
            /// length of 256 give two zero bytes, then the input at offset 2.
            /// </summary>
            internal byte[] PadToLength(byte[] input, int length)
            {
                int inputLength = input.Length;
                // Inputs that are already long enough are returned as is, never truncated.
                if (inputLength >= length)
                    return input;

                byte[] padded = new byte[length];
                int padding = length - inputLength;

                for (int i = 0; i < padding; i++)
                    padded[i] = 0;

                System.Array.Copy(input, 0, padded, padding, inputLength);

                return padded;
            }

            /// <summary>
            /// Returns false without reading anything when the name differs, so the caller can try
            /// the next component name.
            /// </summary>
            private bool ReadBigNumberElement(System.Xml.XmlReader reader, string elementName, string expectedName, ref KeyComponent target)
            {
                if (System.String.Compare(elementName, expectedName, true) != 0)
                {
                    return false;
                }

                byte[] bytes;

                string text = reader.ReadString();

                // Text that is not valid base64 makes FromBase64String throw a FormatException,
                // which aborts the whole import.
                bytes = System.Convert.FromBase64String(text);

                KeyComponent value = new KeyComponent(bytes);

                target = value;

                return true;
            }
        }

        internal partial class KeyComponent
        {
            /// <summary>
            /// Number of words in use, which can be fewer than words.Length.
            /// </summary>
            uint wordCount;
            /// <summary>
            /// 32-bit words stored least significant first.
            /// </summary>
            uint[] words;

            /// <summary>
            /// Allocates a zeroed value of the given word count.
            /// </summary>
            public KeyComponent(BigNumberTag tag, uint length)
            {
                wordCount = 1;
                words = new uint[length];
                wordCount = length;
            }

            public KeyComponent(KeyComponent other)
            {
                wordCount = 1;
                words = (uint[])other.words.Clone();
                wordCount = other.wordCount;
            }

            /// <summary>
            /// Copies other's words into a larger zeroed array; length must be at least
            /// other.wordCount or the copy goes out of range.
            /// </summary>
            public KeyComponent(KeyComponent other, uint length)
            {
                wordCount = 1;
                words = new uint[length];
                for (uint i = 0; i < other.wordCount; i++)
                    words[i] = other.words[i];
                wordCount = other.wordCount;
            }

            /// <summary>
            /// Converts big-endian bytes into little-endian words, four bytes per word starting
            /// from the end of the array.
            /// </summary>
            public KeyComponent(byte[] bytes)
            {
                wordCount = 1;
                wordCount = (uint)(bytes.Length >> 2);

                int leftover = (bytes.Length & 0x3);

                // A partial group of 1 to 3 leading bytes needs one more, most significant, word.
                if (leftover != 0)
                    wordCount++;

                words = new uint[wordCount];

                int byteIndex, wordIndex;

                byteIndex = bytes.Length - 1;
                wordIndex = 0;

                // Example: for bytes 01 02 03 04 05, the loop stores words[0] = 0x02030405 and
                // stops with byteIndex at 0. The leftover case 1 then sets words[1] = 0x01.
                while (byteIndex >= 3)
                {
                    words[wordIndex] = ((uint)bytes[byteIndex - 3] << 24) | ((uint)bytes[byteIndex - 2] << 16) | ((uint)bytes[byteIndex - 1] << 8) | bytes[byteIndex];
                    byteIndex -= 4;
                    wordIndex++;
                }

                switch (leftover)
                {
                    case 3:
                        words[wordCount - 1] = ((uint)bytes[0] << 16) | ((uint)bytes[1] << 8) | bytes[2];
                        break;
                    case 2:
                        words[wordCount - 1] = ((uint)bytes[0] << 8) | bytes[1];
                        break;
                    case 1:
                        words[wordCount - 1] = bytes[0];
                        break;
                }

                Normalize();
            }

            public KeyComponent(uint value)
            {
                wordCount = 1;
                words = new uint[] { value };
            }

            /// <summary>
            /// Splits the value into a low word and a high word, for example 0x100000002 becomes
            /// words {2, 1}.
            /// </summary>
            public KeyComponent(ulong value)
            {
                wordCount = 1;
                words = new uint[] { (uint)value, (uint)(value >> 32) };
                wordCount = 2;
                Normalize();
            }

            public static implicit operator KeyComponent(uint value)
            {
                return new KeyComponent(value);
            }
        }
    }
}
