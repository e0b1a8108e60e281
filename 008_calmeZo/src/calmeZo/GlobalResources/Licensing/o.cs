/*
 * Checks and loads a signed license for the provider. VerifySignature builds the shared verifier
 * rj once from an embedded resource, decrypted with a CBC cipher and read as a run of chunks
 * through rl. It then splits licenseData into a signature and content and passes both to o.lb.
 * ParseLicense splits the same layout and decodes the content as UTF-16 text of alternating
 * name|value tokens. It maps each known name to a position through the FieldIndexes table, and
 * AssignField stores the value in the matching field through ParseBool, rp, rq or rr. ParseLicense
 * does not call VerifySignature, so the signature check is a separate call.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace calmeZo.GlobalResources.Licensing
{
    internal partial class o : LicenseProvider
    {
        internal partial class r
        {
            /// <summary>
            /// Number of named settings that a license can carry.
            /// </summary>
            private const int FieldCount = 72;

            /// <summary>
            /// Key of the embedded verifier resource (placeholder).
            /// </summary>
            private static readonly byte[] ResourceKey = new byte[32];

            /// <summary>
            /// Initialization vector of the embedded verifier resource (placeholder).
            /// </summary>
            private static readonly byte[] ResourceIV = new byte[16];

            /// <summary>
            /// Maps each license setting name to its position.
            /// </summary>
            private static Dictionary<string, int> fieldIndexes;

            /// <summary>
            /// Checks the signature of the given license data.
            /// </summary>
            /// <param name="licenseData">The signed license data.</param>
            /// <returns><c>true</c> if the signature is valid.</returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal static bool VerifySignature(byte[] licenseData)
            {
                // The outer try turns any failure into a false result, for example malformed
                // license data or an exception from o.lb.
                try
                {
                    // Failures while building the verifier are swallowed here, so the method still
                    // goes on to the license check with whatever rj holds at that point.
                    try
                    {
                        // rj is static and built on the first call only; every later call reuses
                        // it.
                        if (rj == null)
                        {
                            using (BinaryReader resourceReader = new BinaryReader(typeof(o).Assembly.GetManifestResourceStream(c.h.ep(1420))))
                            {
                                // The whole resource is read from offset 0, with its length cast
                                // to int, as the ciphertext.
                                resourceReader.BaseStream.Position = 0L;
                                byte[] encrypted = resourceReader.ReadBytes((int)resourceReader.BaseStream.Length);

                                // Only the mode is set here, so padding is whatever c.h.el
                                // returned the algorithm with.
                                SymmetricAlgorithm algorithm = c.h.el();
                                algorithm.Mode = CipherMode.CBC;
                                ICryptoTransform decryptor = algorithm.CreateDecryptor(ResourceKey, ResourceIV);

                                byte[] decrypted;
                                using (MemoryStream output = new MemoryStream())
                                using (CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write))
                                {
                                    cryptoStream.Write(encrypted, 0, encrypted.Length);
                                    // FlushFinalBlock must run before ToArray so the last block is
                                    // decrypted and its padding removed; without it the decrypted
                                    // bytes would lack their final block.
                                    cryptoStream.FlushFinalBlock();
                                    decrypted = output.ToArray();
                                }

                                rj = new o.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(1024);
                                // position is a shared cursor passed by reference to each rl call,
                                // so the chunks must be read in exactly this order.
                                int position = 0;
                                rj.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                rj.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                // The six optional chunks are read only when at least two bytes
                                // remain. For example, with 100 decrypted bytes, position 98
                                // passes (98 < 99) but position 99 does not.
                                if (position < decrypted.Length - 1)
                                {
                                    rj.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                    rj.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                    rj.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                    rj.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                    rj.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                    rj.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = new o.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(rl(ref position, decrypted));
                                }
                            }
                        }
                    }
                    catch
                    {
                    }

                    // The null check comes after the verifier is built, so even a call with null
                    // primes rj.
                    if (licenseData == null)
                    {
                        return false;
                    }

                    byte[] signature;
                    byte[] content;
                    using (MemoryStream stream = new MemoryStream(licenseData))
                    using (BinaryReader reader = new BinaryReader(stream))
                    {
                        stream.Position = 0L;
                        // The layout is a 4-byte little-endian length, then that many signature
                        // bytes, then the content. A negative length makes ReadBytes throw, which
                        // the outer catch turns into false.
                        signature = reader.ReadBytes(reader.ReadInt32());
                        // The content length is the total minus 4 minus the signature length. For
                        // example, 300 bytes with a 256-byte signature leaves 40 content bytes.
                        content = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
                    }

                    // The verifier, content and signature go to o.lb, whose result is returned
                    // unchanged.
                    return o.lb(rj, content, signature);
                }
                catch
                {
                    return false;
                }
            }

            /// <summary>
            /// Reads the license settings from the given license data.
            /// </summary>
            /// <param name="licenseData">The signed license data.</param>
            /// <returns><c>true</c> if the settings could be read.</returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool ParseLicense(byte[] licenseData)
            {
                // Any exception yields false, including a null licenseData, since the MemoryStream
                // constructor rejects null.
                try
                {
                    byte[] signature;
                    byte[] content;
                    using (MemoryStream stream = new MemoryStream(licenseData))
                    using (BinaryReader reader = new BinaryReader(stream))
                    {
                        stream.Position = 0L;
                        signature = reader.ReadBytes(reader.ReadInt32());
                        content = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
                    }

                    // Encoding.Unicode decodes the content as UTF-16 little-endian, two bytes per
                    // character.
                    string text = Encoding.Unicode.GetString(content, 0, content.Length);
                    // om and ri are emptied so entries from an earlier license do not carry over.
                    // The single-value fields are not reset, so a name missing from the new text
                    // keeps its earlier value.
                    om.Clear();
                    ri.Clear();

                    // Tokens alternate name and value, and an odd trailing token is dropped by the
                    // halving. For example, "a|1|b|2|c" gives five tokens, two pairs, and "c" is
                    // ignored.
                    string[] pairs = text.Split('|');
                    for (int i = 0; i < pairs.Length / 2; i++)
                    {
                        string key = pairs[i * 2];
                        int index;
                        // Names not in FieldIndexes are skipped silently; Split never yields null,
                        // so only the lookup filters.
                        if (key != null && FieldIndexes.TryGetValue(key, out index))
                        {
                            AssignField(index, pairs[i * 2 + 1]);
                        }
                    }

                    // The non-short-circuit OR reads all six flags (indexes 27, 29, 31, 33, 35 and
                    // 37). It runs after every pair is stored, so when any of them is set it
                    // overrides a qc value given in the text.
                    if (pq | ps | pu | pw | py | qa)
                    {
                        qc = false;
                    }
                }
                catch
                {
                    return false;
                }
                return true;
            }

            /// <summary>
            /// Parses a license flag.
            /// </summary>
            /// <param name="value">The stored value.</param>
            /// <returns><c>true</c> if the flag is set.</returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool ParseBool(string value)
            {
                // A flag is true only on an exact, case-sensitive ordinal match with the string
                // from c.h.ep(956); null or any other text gives false.
                return value == c.h.ep(956);
            }

            /// <summary>
            /// Gets the positions of the license setting names.
            /// </summary>
            private static Dictionary<string, int> FieldIndexes
            {
                get
                {
                    // The table is built on first use from names at c.h.ep offsets 1424, 1428 and
                    // so on in steps of 4, up to 1424 + 4 × 71 = 1708 for index 71.
                    if (fieldIndexes == null)
                    {
                        Dictionary<string, int> indexes = new Dictionary<string, int>(FieldCount);
                        for (int i = 0; i < FieldCount; i++)
                        {
                            // Dictionary.Add throws on a repeated name. Inside ParseLicense that
                            // becomes a false result, and fieldIndexes stays null, so the build is
                            // tried again next time.
                            indexes.Add(c.h.ep(1424 + 4 * i), i);
                        }
                        // The field is assigned only after all entries are added, so a partly
                        // filled table is never stored.
                        fieldIndexes = indexes;
                    }
                    return fieldIndexes;
                }
            }

            /// <summary>
            /// Stores a license setting.
            /// </summary>
            /// <param name="index">The position of the setting.</param>
            /// <param name="value">The stored value.</param>
            private void AssignField(int index, string value)
            {
                // Each index sets one field. ParseBool parses flags, and rp, rq or rr parse the
                // others. The field order does not follow the names, for example 16 sets pa. Index
                // 71 fills ri through ReadCustomValues instead of a field.
                switch (index)
                {
                    case 0: os = ParseBool(value); break;
                    case 1: ot = ParseBool(value); break;
                    case 2: ou = rq(value); break;
                    case 3: ov = rq(value); break;
                    case 4: ow = ParseBool(value); break;
                    case 5: oo = ParseBool(value); break;
                    case 6: op = ParseBool(value); break;
                    case 7: oq = ParseBool(value); break;
                    case 8: ox = ParseBool(value); break;
                    case 9: oy = ParseBool(value); break;
                    case 10: oz = ParseBool(value); break;
                    case 11: pb = ParseBool(value); break;
                    case 12: pc = ParseBool(value); break;
                    case 13: pd = ParseBool(value); break;
                    case 14: pe = ParseBool(value); break;
                    case 15: pf = rq(value); break;
                    case 16: pa = ParseBool(value); break;
                    case 17: pg = ParseBool(value); break;
                    case 18: ph = ParseBool(value); break;
                    case 19: pi = ParseBool(value); break;
                    case 20: pj = rq(value); break;
                    case 21: pk = ParseBool(value); break;
                    case 22: pl = rp(value); break;
                    case 23: pm = rq(value); break;
                    case 24: pn = rp(value); break;
                    case 25: po = rp(value); break;
                    case 26: pp = ParseBool(value); break;
                    case 27: pq = ParseBool(value); break;
                    case 28: pr = rp(value); break;
                    case 29: ps = ParseBool(value); break;
                    case 30: pt = rr(value); break;
                    case 31: pu = ParseBool(value); break;
                    case 32: pv = rp(value); break;
                    case 33: pw = ParseBool(value); break;
                    case 34: px = rp(value); break;
                    case 35: py = ParseBool(value); break;
                    case 36: pz = rp(value); break;
                    case 37: qa = ParseBool(value); break;
                    case 38: qb = rp(value); break;
                    case 39: qc = ParseBool(value); break;
                    case 40: qd = ParseBool(value); break;
                    case 41: qe = ParseBool(value); break;
                    case 42: qf = ParseBool(value); break;
                    case 43: qg = ParseBool(value); break;
                    case 44: qh = ParseBool(value); break;
                    case 45: qi = ParseBool(value); break;
                    case 46: qj = ParseBool(value); break;
                    case 47: qk = ParseBool(value); break;
                    case 48: qm = ParseBool(value); break;
                    case 49: qn = ParseBool(value); break;
                    case 50: qo = ParseBool(value); break;
                    case 51: qp = ParseBool(value); break;
                    case 52: qq = ParseBool(value); break;
                    case 53: qs = ParseBool(value); break;
                    case 54: qr = ParseBool(value); break;
                    case 55: ql = ParseBool(value); break;
                    case 56: qt = rq(value); break;
                    case 57: qu = rq(value); break;
                    case 58: qv = rq(value); break;
                    case 59: qw = rq(value); break;
                    case 60: qx = rq(value); break;
                    case 61: qy = rq(value); break;
                    case 62: ra = rq(value); break;
                    case 63: rb = rq(value); break;
                    case 64: rc = rq(value); break;
                    case 65: rd = rq(value); break;
                    case 66: qz = rq(value); break;
                    case 67: re = ParseBool(value); break;
                    case 68: rf = rp(value); break;
                    case 69: rg = rq(value); break;
                    case 70: rh = rq(value); break;
                    case 71: ReadCustomValues(value); break;
                }
            }

            /// <summary>
            /// Reads the additional name and value pairs of a license.
            /// </summary>
            /// <param name="value">The stored value.</param>
            private void ReadCustomValues(string value)
            {
                // The value is first passed through rq, then split into name|value pairs; as in
                // ParseLicense, an odd leftover token is dropped.
                string[] parts = rq(value).Split('|');
                for (int i = 0; i < parts.Length / 2; i++)
                {
                    // Each name and value has every occurrence of the c.h.ep(1712) string replaced
                    // by the c.h.ep(1348) string before it is added to ri. An exception here ends
                    // ParseLicense with false.
                    ri.Add(parts[i * 2].Replace(c.h.ep(1712), c.h.ep(1348)), parts[i * 2 + 1].Replace(c.h.ep(1712), c.h.ep(1348)));
                }
            }
        }
    }
}
