/*
 * Checks and decodes a signed license blob for the nested license settings class. VerifyLicense
 * first loads key material into the shared SharedKeys field by decrypting an embedded resource,
 * doing this only while SharedKeys is still null. It then splits the blob into a length-prefixed
 * signature and a payload and hands both to VerifySignature. ParseLicenseData reads the same
 * layout and decodes the payload as UTF-16 text of '|'-separated key/value pairs. It maps each
 * known key through a lookup table, built on first use, onto a settings property, using the
 * ParseBool, ParseInt and ParseString helpers. ParseLicenseData never calls VerifySignature, so a
 * verified result needs VerifyLicense as well.
 */
using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.IO;
using System.ComponentModel;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Microsoft.Win32;

namespace App.Licensing
{
/// <summary>
/// Represents the class that provides a license for a component.
/// </summary>
partial class ActivationLicenseProvider : LicenseProvider
{
    internal partial class LicenseSettings
    {
        /// <summary>
        /// Returns true only when the blob's signature passes VerifySignature with SharedKeys.
        /// Every exception in key loading is swallowed and parsing continues, and every exception
        /// while reading the blob gives false rather than propagating. Key loading runs on every
        /// call for as long as SharedKeys stays null, so a resource that fails to load is retried
        /// each time.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool VerifyLicense(byte[] data)
        {
            try
            {
                // The null test makes loading a one-time step: once the assignment further down
                // has run, later calls skip straight to checking the blob.
                if (SharedKeys == null)
                {
                    byte[] encrypted;
                    byte[] key;
                    byte[] iv;
                    // The resource is looked up in the assembly that defines KeyMaterial, by a
                    // name taken from the string table. If the stream comes back null, the
                    // BinaryReader constructor throws ArgumentNullException and the catch below
                    // absorbs it, leaving SharedKeys untouched.
                    using (var reader = new BinaryReader(typeof(KeyMaterial)
                                                      .Assembly.GetManifestResourceStream(StringTable.GetString(552))))
                    {
                        // Rewinding to zero makes ReadBytes take the whole resource. The int cast
                        // limits this to resources under 2 GB.
                        reader.BaseStream.Position = 0L;
                        encrypted = reader.ReadBytes((int)reader.BaseStream.Length);
                        // Product resource key and IV go here.
                        key = new byte[32];
                        // The 32-byte key and 16-byte IV must be sizes that the algorithm from
                        // CreateAlgorithm accepts, or CreateDecryptor throws and the keys stay
                        // unloaded.
                        iv = new byte[16];
                        var algorithm = StringTable.CreateAlgorithm();
                        // Only the mode is set here, so padding stays at the algorithm's default.
                        // The ciphertext must therefore have been produced with the same mode,
                        // padding, key and IV.
                        algorithm.Mode = CipherMode.CBC;
                        // The decryptor is bound to the key and IV at creation time, so changing
                        // either array afterwards has no effect on it.
                        var decryptor = algorithm.CreateDecryptor(key, iv);
                        using (var output = new MemoryStream())
                        {
                            // In write mode the CryptoStream decrypts whatever is written into it
                            // and forwards the plaintext to output.
                            using (
                                var cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write)
                            )
                            {
                                // The whole ciphertext is written in one call, so the resource
                                // must hold exactly one complete encrypted message.
                                cryptoStream.Write(encrypted, 0, encrypted.Length);
                                // FlushFinalBlock must run before output.ToArray. Without it the
                                // last block stays buffered and its padding is never removed,
                                // which cuts the decrypted bytes short. A wrong key or corrupt
                                // data usually fails here with a CryptographicException, which the
                                // outer catch absorbs.
                                cryptoStream.FlushFinalBlock();
                                // ToArray copies the plaintext out, so the streams can be closed
                                // afterwards without losing it.
                                var decrypted = output.ToArray();
                                output.Close();
                                cryptoStream.Close();
                                reader.Close();
                                // SharedKeys is set before its members are read. From this point
                                // on the null test above stays false for the rest of the process,
                                // even if a later ReadBlock call throws.
                                SharedKeys = new KeyMaterial(1024);
                                // ReadBlock advances offset through the decrypted bytes, so the
                                // assignments below consume consecutive blocks. Their order must
                                // match the order in which the blocks were written into the
                                // resource.
                                int offset = 0;
                                SharedKeys.Modulus = new BigNumber(
                                    ReadBlock(ref offset, decrypted));
                                SharedKeys.Exponent = new BigNumber(
                                    ReadBlock(ref offset, decrypted));
                                // The six further blocks are read only when more than one byte
                                // remains after the first two. For example, with 300 decrypted
                                // bytes, an offset of 298 passes the test (298 < 299), while an
                                // offset of 299 or 300 stops after Modulus and Exponent.
                                if (offset < decrypted.Length - 1)
                                {
                                    SharedKeys.D =
                                        new BigNumber(ReadBlock(ref offset, decrypted));
                                    SharedKeys.P =
                                        new BigNumber(ReadBlock(ref offset, decrypted));
                                    SharedKeys.Q =
                                        new BigNumber(ReadBlock(ref offset, decrypted));
                                    SharedKeys.DP = new BigNumber(
                                        ReadBlock(ref offset, decrypted));
                                    SharedKeys.DQ =
                                        new BigNumber(ReadBlock(ref offset, decrypted));
                                    SharedKeys.InverseQ = new BigNumber(
                                        ReadBlock(ref offset, decrypted));
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
                // ignored
            }
            // A null blob is rejected only after the key-loading attempt, so even a null call can
            // trigger the first load.
            if (data == null)
            {
                return false;
            }
            try
            {
                // MemoryStream wraps the caller's array without copying it, so the blob must not
                // change while it is read here.
                using (var stream = new MemoryStream(data))
                {
                    using (var dataReader = new BinaryReader(stream))
                    {
                        // The layout is a little-endian Int32 signature length, then that many
                        // signature bytes, then the payload up to the end.
                        stream.Position = 0L;
                        // If the length field is larger than the bytes that remain, ReadBytes
                        // returns only what is left. A negative length throws
                        // ArgumentOutOfRangeException, which ends in false.
                        byte[] signature = dataReader.ReadBytes(dataReader.ReadInt32());
                        // The payload size is derived from the bytes actually read, not from the
                        // length field. For example, a 332-byte blob with a length of 128 gives a
                        // 200-byte payload (332 - 4 - 128). The same blob with a length of 1000
                        // gives a 328-byte signature and an empty payload.
                        byte[] payload = dataReader.ReadBytes((int)(stream.Length - 4L - signature.Length));
                        dataReader.Close();
                        // SharedKeys can still be null here if loading failed; the outcome then
                        // rests entirely on VerifySignature.
                        if (VerifySignature(SharedKeys, payload, signature))
                        {
                            // Both using blocks dispose their reader and stream on this early
                            // return.
                            return true;
                        }
                    }
                }
            }
            catch
            {
                // ignored
            }
            // Reached when the signature does not verify or when reading the blob threw.
            return false;
        }

        /// <summary>
        /// Rebuilds the license properties from a blob's payload and returns false only when an
        /// exception occurs. A payload with no recognised keys still returns true. The signature
        /// bytes are skipped, not checked.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal bool ParseLicenseData(byte[] data)
        {
            // Every failure inside, including a null data argument rejected by the MemoryStream
            // constructor, ends in the catch and returns false.
            try
            {
                using (var stream = new MemoryStream(data))
                {
                    using (var reader = new BinaryReader(stream))
                    {
                        stream.Position = 0L;
                        byte[] signature = reader.ReadBytes(reader.ReadInt32());
                        // The same size arithmetic as in VerifyLicense, so both methods split any
                        // given blob at the same point.
                        byte[] payload = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
                        reader.Close();
                        // Encoding.Unicode is UTF-16 little-endian, so each character takes two
                        // bytes. An odd trailing byte decodes to a replacement character.
                        var text = Encoding.Unicode.GetString(payload, 0, payload.Length);
                        // Both collections are emptied before any pair is read. A parse that fails
                        // part-way therefore leaves them empty or only partly refilled. Nothing in
                        // this method adds to Items.
                        Items.Clear();
                        Properties.Clear();
                        // Even indexes hold keys and the following odd indexes hold their values.
                        // An odd part count drops the last key: "a|1|b|2|c" splits into 5 parts, 5
                        // / 2 = 2 pairs, and "c" is never read. String values are Base64, which
                        // contains no '|', so they cannot break the split.
                        string[] parts = text.Split('|');
                        for (var i = 0; i < parts.Length / 2; i++)
                        {
                            string key;
                            if ((key = parts[i * 2]) != null)
                            {
                                // The lookup table is built once, when the first key is read, and
                                // stored on CommandTable for later calls. If two string-table
                                // entries were equal, the collection initializer's Add would throw
                                // and the whole parse would return false.
                                if (CommandTable.KeyIndex == null)
                                {
                                    // The capacity of 72 matches the 72 entries below, so filling
                                    // the dictionary causes no resizing.
                                    CommandTable.KeyIndex = new Dictionary<string, int>(72) {
                                        {
                                            StringTable.GetString(556), 0
                                        }, {
                                            StringTable.GetString(560), 1
                                        }, {
                                            StringTable.GetString(564), 2
                                        }, {
                                            StringTable.GetString(568), 3
                                        }, {
                                            StringTable.GetString(572), 4
                                        }, {
                                            StringTable.GetString(576), 5
                                        }, {
                                            StringTable.GetString(580), 6
                                        }, {
                                            StringTable.GetString(584), 7
                                        }, {
                                            StringTable.GetString(588), 8
                                        }, {
                                            StringTable.GetString(592), 9
                                        }, {
                                            StringTable.GetString(596), 10
                                        }, {
                                            StringTable.GetString(600), 11
                                        }, {
                                            StringTable.GetString(604), 12
                                        }, {
                                            StringTable.GetString(608), 13
                                        }, {
                                            StringTable.GetString(612), 14
                                        }, {
                                            StringTable.GetString(616), 15
                                        }, {
                                            StringTable.GetString(620), 16
                                        }, {
                                            StringTable.GetString(624), 17
                                        }, {
                                            StringTable.GetString(628), 18
                                        }, {
                                            StringTable.GetString(632), 19
                                        }, {
                                            StringTable.GetString(636), 20
                                        }, {
                                            StringTable.GetString(640), 21
                                        }, {
                                            StringTable.GetString(644), 22
                                        }, {
                                            StringTable.GetString(648), 23
                                        }, {
                                            StringTable.GetString(652), 24
                                        }, {
                                            StringTable.GetString(656), 25
                                        }, {
                                            StringTable.GetString(660), 26
                                        }, {
                                            StringTable.GetString(664), 27
                                        }, {
                                            StringTable.GetString(668), 28
                                        }, {
                                            StringTable.GetString(672), 29
                                        }, {
                                            StringTable.GetString(676), 30
                                        }, {
                                            StringTable.GetString(680), 31
                                        }, {
                                            StringTable.GetString(684), 32
                                        }, {
                                            StringTable.GetString(688), 33
                                        }, {
                                            StringTable.GetString(692), 34
                                        }, {
                                            StringTable.GetString(696), 35
                                        }, {
                                            StringTable.GetString(700), 36
                                        }, {
                                            StringTable.GetString(704), 37
                                        }, {
                                            StringTable.GetString(708), 38
                                        }, {
                                            StringTable.GetString(712), 39
                                        }, {
                                            StringTable.GetString(716), 40
                                        }, {
                                            StringTable.GetString(720), 41
                                        }, {
                                            StringTable.GetString(724), 42
                                        }, {
                                            StringTable.GetString(728), 43
                                        }, {
                                            StringTable.GetString(732), 44
                                        }, {
                                            StringTable.GetString(736), 45
                                        }, {
                                            StringTable.GetString(740), 46
                                        }, {
                                            StringTable.GetString(744), 47
                                        }, {
                                            StringTable.GetString(748), 48
                                        }, {
                                            StringTable.GetString(752), 49
                                        }, {
                                            StringTable.GetString(756), 50
                                        }, {
                                            StringTable.GetString(760), 51
                                        }, {
                                            StringTable.GetString(764), 52
                                        }, {
                                            StringTable.GetString(768), 53
                                        }, {
                                            StringTable.GetString(772), 54
                                        }, {
                                            StringTable.GetString(776), 55
                                        }, {
                                            StringTable.GetString(780), 56
                                        }, {
                                            StringTable.GetString(784), 57
                                        }, {
                                            StringTable.GetString(788), 58
                                        }, {
                                            StringTable.GetString(792), 59
                                        }, {
                                            StringTable.GetString(796), 60
                                        }, {
                                            StringTable.GetString(800), 61
                                        }, {
                                            StringTable.GetString(804), 62
                                        }, {
                                            StringTable.GetString(808), 63
                                        }, {
                                            StringTable.GetString(812), 64
                                        }, {
                                            StringTable.GetString(816), 65
                                        }, {
                                            StringTable.GetString(820), 66
                                        }, {
                                            StringTable.GetString(824), 67
                                        }, {
                                            StringTable.GetString(828), 68
                                        }, {
                                            StringTable.GetString(832), 69
                                        }, {
                                            StringTable.GetString(836), 70
                                        }, {
                                            StringTable.GetString(840), 71
                                        }
                                    };
                                }

                                // Keys that are not in the table are skipped without error. When a
                                // key appears twice, the later value overwrites the earlier one,
                                // except for key 71, which adds entries to Properties.
                                if (CommandTable.KeyIndex.TryGetValue(key, out int index))
                                {
                                    // Each case number is the position its key name was given in
                                    // the table above. Reordering either the table or the cases
                                    // changes which property a key sets, so the two must be kept
                                    // in step.
                                    switch (index)
                                    {
                                        case 0:
                                            // Boolean fields follow ParseBool's rule: only an
                                            // exact match to one marker string counts as true, and
                                            // anything else silently becomes false rather than
                                            // failing.
                                            IsDebug = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 1:
                                            IsDemo = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 2:
                                            // String values arrive Base64-encoded and are decoded
                                            // by ParseString. Invalid Base64 throws, and the whole
                                            // parse then returns false.
                                            ProductName = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 3:
                                            ProductCode = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 4:
                                            IsSubscription = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 5:
                                            IsActive = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 6:
                                            IsPerpetual = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 7:
                                            IsNetworked = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 8:
                                            AllowExport = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 9:
                                            AllowPrint = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 10:
                                            AllowEdit = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 11:
                                            AllowSave = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 12:
                                            AllowCopy = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 13:
                                            AllowSharing = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 14:
                                            AllowOffline = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 15:
                                            LicenseType = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 16:
                                            ml = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 17:
                                            IsRevocable = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 18:
                                            IsSigned = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 19:
                                            IsTrusted = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 20:
                                            ContactEmail = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 21:
                                            IsUnlimited = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 22:
                                            // Integer values throw on empty or non-numeric text,
                                            // which aborts the whole parse with false. Fields set
                                            // before that point keep their new values.
                                            MaxUsers = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 23:
                                            CustomerName = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 24:
                                            MajorVersion = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 25:
                                            MinorVersion = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 26:
                                            HasWatermark = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 27:
                                            IsExpired = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 28:
                                            GracePeriodDays = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 29:
                                            IsLocked = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 30:
                                            ExpiryDate = ParseDate(parts[i * 2 + 1]);
                                            break;
                                        case 31:
                                            IsFloating = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 32:
                                            MaxSeats = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 33:
                                            IsHardwareBound = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 34:
                                            BuildNumber = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 35:
                                            IsSupportIncluded = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 36:
                                            SupportLevel = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 37:
                                            IsReadOnly = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 38:
                                            RenewalCycle = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 39:
                                            // Any value set here can still be overridden by the
                                            // check after the loop, whatever position this key had
                                            // in the payload.
                                            IsValid = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 40:
                                            IsEvaluation = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 41:
                                            IsBeta = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 42:
                                            IsOffline = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 43:
                                            AllowPlugins = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 44:
                                            AllowApi = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 45:
                                            AllowReports = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 46:
                                            AllowImport = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 47:
                                            AllowUpdates = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 48:
                                            IsPrivileged = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 49:
                                            IsRegional = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 50:
                                            IsNonCommercial = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 51:
                                            IsEducational = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 52:
                                            IsGovernment = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 53:
                                            IsMultiLanguage = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 54:
                                            IsRedistributable = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 55:
                                            AllowBackup = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 56:
                                            ProductEdition = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 57:
                                            ProductFamily = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 58:
                                            VendorId = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 59:
                                            LicenseKeyHint = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 60:
                                            OwnerOrganization = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 61:
                                            ReferenceId = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 62:
                                            Region = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 63:
                                            Language = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 64:
                                            LicenseNotes = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 65:
                                            Platform = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 66:
                                            LicenseSignature = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 67:
                                            IsTransferable = ParseBool(parts[i * 2 + 1]);
                                            break;
                                        case 68:
                                            Priority = ParseInt(parts[i * 2 + 1]);
                                            break;
                                        case 69:
                                            Channel = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 70:
                                            Tier = ParseString(parts[i * 2 + 1]);
                                            break;
                                        case 71:
                                            // Key 71 holds a Base64 block whose decoded text is
                                            // itself a '|'-separated list of name/value pairs.
                                            // Encoding it is what lets nested separators survive
                                            // the outer split.
                                            string value = ParseString(parts[i * 2 + 1]);
                                            // For example, decoded text "x|1|y|2" yields the pairs
                                            // x→1 and y→2, while "x|1|y" yields only x→1 because
                                            // the odd leftover is dropped.
                                            string[] pairs = value.Split('|');
                                            for (int j = 0; j < pairs.Length / 2; j++)
                                            {
                                                // Each name and value has one string-table sequence
                                                // replaced with another before it is stored. Nested
                                                // pairs are never Base64-decoded individually.
                                                Properties.Add(pairs[j * 2].Replace(StringTable.GetString(844), StringTable.GetString(480)),
                                                    pairs[j * 2 + 1].Replace(StringTable.GetString(844), StringTable.GetString(480)));
                                            }

                                            break;
                                    }
                                }
                            }
                        }


                        // This runs after every pair has been read. If any of these six flags is
                        // true, IsValid is forced to false, even when key 39 set it true. When
                        // none are set, IsValid keeps its parsed value or, if key 39 was absent,
                        // its previous value.
                        if (IsExpired || IsLocked || IsFloating || IsHardwareBound || IsSupportIncluded || IsReadOnly)
                        {
                            IsValid = false;
                        }
                    }
                }
            }
            catch
            {
                // Returning false here does not undo earlier work: the collections are already
                // cleared and some fields may hold new values.
                return false;
            }

            // True means only that parsing finished without an exception, not that any field was
            // set.
            return true;
        }

        /// <summary>
        /// Returns true only when the value equals the string-table entry 0 under C#'s ordinal,
        /// case-sensitive string equality. Different casing, surrounding spaces or any other text
        /// all give false, and this method never throws.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal bool ParseBool(string value)
        {
            if (value == StringTable.GetString(0))
            {
                return true;
            }

            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int ParseInt(string value)
        {
            // Convert.ToInt32 parses with the current culture and allows leading and trailing
            // whitespace. Empty or non-numeric text throws FormatException, and values outside the
            // Int32 range, such as "3000000000", throw OverflowException. Either exception makes
            // ParseLicenseData return false.
            return Convert.ToInt32(value);
        }

        /// <summary>
        /// Decodes a Base64 string holding UTF-16 text. For example, "QQBCAA==" becomes the bytes
        /// 41 00 42 00 and then "AB". A null value throws at the Length check, and that exception
        /// reaches the caller's catch.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal string ParseString(string value)
        {
            // An empty value is returned as an empty string without going through Base64 decoding.
            if (value.Length == 0)
            {
                return "";
            }

            // Input that is not valid Base64 makes FromBase64String throw FormatException, which
            // ends the whole parse with false.
            byte[] bytes = Convert.FromBase64String(value);
            // Trim removes whitespace around the decoded text, so a stored value can never begin
            // or end with spaces.
            return Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim();
        }
    }

}
}
