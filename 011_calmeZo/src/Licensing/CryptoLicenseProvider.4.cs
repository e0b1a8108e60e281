/*
 * Checks and unpacks signed license blobs. ValidateSignedData loads a key set once from an
 * encrypted manifest resource into the shared CachedKeys. It then splits the license bytes into a
 * signature and a content part and passes both to CryptoLicenseProvider.VerifyData.
 * LoadLicenseData splits the same layout, reads the content as UTF-16 text of '|'-separated
 * name/value pairs, and writes each recognised name into a field of the settings instance, using a
 * name-to-index table that is built on first use and then shared. LoadLicenseData never checks the
 * signature itself, so a caller that needs a verified license has to call ValidateSignedData on
 * the same bytes first.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using App.Crypto;
namespace Licensing
{
    internal partial class CryptoLicenseProvider : LicenseProvider
    {
        #region LicenceRead
        internal partial class LicenseSettings
        {
            /// <summary>
            /// LoadLicenseData writes this from the pair whose name maps to index 69, after passing
            /// the value through DecodeValue.
            /// </summary>
            internal string LicenseId;
            /// <summary>
            /// Read Your Licence File And Return Licence State (Success Or Fault)
            /// </summary>
            /// <param name="licenseData"></param>
            /// <returns></returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal static bool ValidateSignedData(byte[] licenseData)
            {
                //Constants
                //-----------------------------------------
                try
                {
                    // The key set is loaded only while CachedKeys is null; once it is non-null
                    // this block is skipped on every later call, even if an exception stopped the
                    // filling partway. Any exception here is swallowed, so the verification below
                    // runs with whatever CachedKeys then holds, which can still be null.
                    if (CachedKeys == null)
                    {
                        // The manifest resource name is the string ResourceKeyLoader.GetString
                        // returns for 728; if no such resource exists the reader cannot be built
                        // and the catch below absorbs the failure.
                        BinaryReader resourceReader = new BinaryReader(typeof(LicenseSettings).Assembly.GetManifestResourceStream(ResourceKeyLoader.GetString(728)));
                        // Rewinding to the start makes the ReadBytes call below take the whole
                        // resource, with the stream length as the byte count.
                        resourceReader.BaseStream.Position = 0;
                        // The whole encrypted key blob is held in memory; the long length is cast
                        // to int for ReadBytes.
                        byte[] encryptedKeys = resourceReader.ReadBytes((int)resourceReader.BaseStream.Length);
                        // The key is the ASCII bytes of a fixed 32-character literal, so it is 32
                        // bytes long; it must be a size the algorithm accepts, or CreateDecryptor
                        // throws into the catch.
                        byte[] key = Encoding.ASCII.GetBytes("REPLACE_WITH_32_BYTE_SECRET_KEY!");
                        // The IV is the ASCII bytes of a fixed 16-character literal; its length
                        // has to match the algorithm's block size for CreateDecryptor to accept
                        // it.
                        byte[] iv = Encoding.ASCII.GetBytes("REPLACE_16B_IV!!");
                        // ResourceKeyLoader.CreateAlgorithm decides which cipher runs; only the
                        // mode is set here, so padding stays at that algorithm's default.
                        SymmetricAlgorithm algorithm = ResourceKeyLoader.CreateAlgorithm();
                        algorithm.Mode = CipherMode.CBC;
                        // Key and IV are passed explicitly, so whatever the algorithm object holds
                        // in its own Key and IV properties is not used.
                        ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                        MemoryStream plainStream = new MemoryStream();
                        // In write mode the ciphertext is pushed into the CryptoStream and the
                        // decrypted bytes collect in plainStream.
                        CryptoStream cryptoStream = new CryptoStream(plainStream, decryptor, CryptoStreamMode.Write);
                        cryptoStream.Write(encryptedKeys, 0, encryptedKeys.Length);
                        // FlushFinalBlock decrypts the last block and removes the padding; without
                        // it the tail of the plaintext would be missing. A wrong key or IV usually
                        // shows up here as a padding error, which lands in the catch.
                        cryptoStream.FlushFinalBlock();
                        // ToArray copies every byte written so far, whatever the stream position,
                        // so keyData holds the full plaintext before the streams are closed.
                        byte[] keyData = plainStream.ToArray();
                        plainStream.Close();
                        cryptoStream.Close();
                        resourceReader.Close();
                        // The bag is assigned before any block is read, so a failure in a later
                        // ReadBlock leaves CachedKeys non-null but only partly filled, and it will
                        // not be reloaded.
                        CachedKeys = new LicenseDataBag(1024);
                        // Offset walks keyData from its start; because it is passed by ref, each
                        // ReadBlock call continues from where the previous call left it.
                        int offset = 0;
                        // The order of the reads fixes the expected layout of the decrypted data:
                        // Modulus comes first, then Exponent.
                        CachedKeys.Modulus = new SecretBlob(ReadBlock(ref offset, keyData));
                        CachedKeys.Exponent = new SecretBlob(ReadBlock(ref offset, keyData));
                        // More than one byte left after the first two blocks means six more blocks
                        // follow, read in the order D, P, Q, DP, DQ, InverseQ. For example, with
                        // 300 bytes of keyData and offset at 140, 140 < 299, so all six are read;
                        // with offset at 299 or 300 they are skipped and only Modulus and Exponent
                        // are set.
                        if (offset < keyData.Length - 1)
                        {
                            CachedKeys.D = new SecretBlob(ReadBlock(ref offset, keyData));
                            CachedKeys.P = new SecretBlob(ReadBlock(ref offset, keyData));
                            CachedKeys.Q = new SecretBlob(ReadBlock(ref offset, keyData));
                            CachedKeys.DP = new SecretBlob(ReadBlock(ref offset, keyData));
                            CachedKeys.DQ = new SecretBlob(ReadBlock(ref offset, keyData));
                            CachedKeys.InverseQ = new SecretBlob(ReadBlock(ref offset, keyData));
                        }
                    }
                }
                catch
                {
                }
                //-----------------------------------------
                //Constants

                //Main
                if (licenseData == null) return false;
                // The license bytes are a little-endian Int32 giving the signature length, then
                // that many signature bytes, then the signed content running to the end of the
                // data.
                try
                {
                    //-----------------------------------------
                    MemoryStream dataStream = new MemoryStream(licenseData);
                    BinaryReader dataReader = new BinaryReader(dataStream);
                    // The position is already 0 for a new MemoryStream; setting it makes the
                    // length-prefix read start at the first byte.
                    dataStream.Position = 0;
                    // Example: a 200-byte blob that starts with 128 yields the signature from
                    // bytes 4 to 131. A negative length makes ReadBytes throw, so the method
                    // returns false. A length running past the end returns a shorter array, which
                    // is why the content size below uses signature.Length rather than the prefix.
                    byte[] signature = dataReader.ReadBytes(dataReader.ReadInt32());
                    // Continuing the example, 200 - 4 - 128 = 68, so the content is bytes 132 to
                    // 199, everything after the signature.
                    byte[] content = dataReader.ReadBytes((int)(dataStream.Length - 4 - signature.Length));
                    dataReader.Close();
                    //-----------------------------------------
                    if (CryptoLicenseProvider.VerifyData(CachedKeys, content, signature)) return true;
                    // The result of VerifyData is passed straight through; no other check on the
                    // content is made here.
                    return false;
                }
                catch
                {
                    // Any exception while splitting or verifying, including one thrown inside
                    // VerifyData, is reported as an invalid license rather than propagated.
                    return false;
                }
            }
            /// <summary>
            /// Translate Your Licence File To Usefull Components
            /// </summary>
            /// <param name="licenseContent"></param>
            /// <returns></returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool LoadLicenseData(byte[] licenseContent)
            {
                // The signature is only skipped here, using the same length-prefixed layout as
                // ValidateSignedData; it is not checked. A null licenseContent makes the
                // MemoryStream constructor throw, so the method returns false. The same holds for
                // a malformed prefix.
                try
                {
                    MemoryStream stream = new MemoryStream(licenseContent);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    byte[] signature = reader.ReadBytes(reader.ReadInt32());
                    byte[] content = reader.ReadBytes((int)(stream.Length - 4 - signature.Length));
                    reader.Close();
                    // The content is decoded as UTF-16 little-endian, two bytes per character, so
                    // the license writer must encode the text the same way.
                    string text = System.Text.Encoding.Unicode.GetString(content, 0, content.Length);
                    // Both collections are emptied first so a reload does not mix old and new
                    // items. The scalar fields set below are not reset, so any name missing from
                    // the new content keeps the value from an earlier load.
                    Entries.Clear();
                    Properties.Clear();
                    // The text is a flat list of name|value|name|value; after this split no part
                    // can contain '|'.
                    string[] parts = text.Split(new char[] { '|' });
                    // Parts are taken two at a time, and an odd trailing part has no value and is
                    // ignored. Example: "a|1|b|2|c" gives 5 parts, 5 / 2 = 2 pairs, and "c" is
                    // dropped.
                    for (int index = 0; index < parts.Length / 2; index++)
                    {
                        string name;
                        if ((name = parts[index * 2]) != null)
                        {
                            int fieldIndex;
                            // The table is built on first use and then reused by every instance
                            // through ResultIndex.Entries. It maps the 72 strings from
                            // GetString(732) to GetString(1016), in steps of 4, onto the indices 0
                            // to 71. Lookups use the default comparer, so names must match
                            // exactly, including case.
                            if (ResultIndex.Entries == null)
                            {
                                // The capacity of 72 matches the number of Add calls, so the
                                // dictionary does not resize while it is filled.
                                Dictionary<string, int> dictionary = new Dictionary<string, int>(72);
                                // Add throws on a duplicate key; if two of these strings were
                                // equal the load would return false and the table would stay
                                // unset, so the next call would try again.
                                dictionary.Add(ResourceKeyLoader.GetString(732), 0);
                                dictionary.Add(ResourceKeyLoader.GetString(736), 1);
                                dictionary.Add(ResourceKeyLoader.GetString(740), 2);
                                dictionary.Add(ResourceKeyLoader.GetString(744), 3);
                                dictionary.Add(ResourceKeyLoader.GetString(748), 4);
                                dictionary.Add(ResourceKeyLoader.GetString(752), 5);
                                dictionary.Add(ResourceKeyLoader.GetString(756), 6);
                                dictionary.Add(ResourceKeyLoader.GetString(760), 7);
                                dictionary.Add(ResourceKeyLoader.GetString(764), 8);
                                dictionary.Add(ResourceKeyLoader.GetString(768), 9);
                                dictionary.Add(ResourceKeyLoader.GetString(772), 10);
                                dictionary.Add(ResourceKeyLoader.GetString(776), 11);
                                dictionary.Add(ResourceKeyLoader.GetString(780), 12);
                                dictionary.Add(ResourceKeyLoader.GetString(784), 13);
                                dictionary.Add(ResourceKeyLoader.GetString(788), 14);
                                dictionary.Add(ResourceKeyLoader.GetString(792), 15);
                                dictionary.Add(ResourceKeyLoader.GetString(796), 16);
                                dictionary.Add(ResourceKeyLoader.GetString(800), 17);
                                dictionary.Add(ResourceKeyLoader.GetString(804), 18);
                                dictionary.Add(ResourceKeyLoader.GetString(808), 19);
                                dictionary.Add(ResourceKeyLoader.GetString(812), 20);
                                dictionary.Add(ResourceKeyLoader.GetString(816), 21);
                                dictionary.Add(ResourceKeyLoader.GetString(820), 22);
                                dictionary.Add(ResourceKeyLoader.GetString(824), 23);
                                dictionary.Add(ResourceKeyLoader.GetString(828), 24);
                                dictionary.Add(ResourceKeyLoader.GetString(832), 25);
                                dictionary.Add(ResourceKeyLoader.GetString(836), 26);
                                dictionary.Add(ResourceKeyLoader.GetString(840), 27);
                                dictionary.Add(ResourceKeyLoader.GetString(844), 28);
                                dictionary.Add(ResourceKeyLoader.GetString(848), 29);
                                dictionary.Add(ResourceKeyLoader.GetString(852), 30);
                                dictionary.Add(ResourceKeyLoader.GetString(856), 31);
                                dictionary.Add(ResourceKeyLoader.GetString(860), 32);
                                dictionary.Add(ResourceKeyLoader.GetString(864), 33);
                                dictionary.Add(ResourceKeyLoader.GetString(868), 34);
                                dictionary.Add(ResourceKeyLoader.GetString(872), 35);
                                dictionary.Add(ResourceKeyLoader.GetString(876), 36);
                                dictionary.Add(ResourceKeyLoader.GetString(880), 37);
                                dictionary.Add(ResourceKeyLoader.GetString(884), 38);
                                dictionary.Add(ResourceKeyLoader.GetString(888), 39);
                                dictionary.Add(ResourceKeyLoader.GetString(892), 40);
                                dictionary.Add(ResourceKeyLoader.GetString(896), 41);
                                dictionary.Add(ResourceKeyLoader.GetString(900), 42);
                                dictionary.Add(ResourceKeyLoader.GetString(904), 43);
                                dictionary.Add(ResourceKeyLoader.GetString(908), 44);
                                dictionary.Add(ResourceKeyLoader.GetString(912), 45);
                                dictionary.Add(ResourceKeyLoader.GetString(916), 46);
                                dictionary.Add(ResourceKeyLoader.GetString(920), 47);
                                dictionary.Add(ResourceKeyLoader.GetString(924), 48);
                                dictionary.Add(ResourceKeyLoader.GetString(928), 49);
                                dictionary.Add(ResourceKeyLoader.GetString(932), 50);
                                dictionary.Add(ResourceKeyLoader.GetString(936), 51);
                                dictionary.Add(ResourceKeyLoader.GetString(940), 52);
                                dictionary.Add(ResourceKeyLoader.GetString(944), 53);
                                dictionary.Add(ResourceKeyLoader.GetString(948), 54);
                                dictionary.Add(ResourceKeyLoader.GetString(952), 55);
                                dictionary.Add(ResourceKeyLoader.GetString(956), 56);
                                dictionary.Add(ResourceKeyLoader.GetString(960), 57);
                                dictionary.Add(ResourceKeyLoader.GetString(964), 58);
                                dictionary.Add(ResourceKeyLoader.GetString(968), 59);
                                dictionary.Add(ResourceKeyLoader.GetString(972), 60);
                                dictionary.Add(ResourceKeyLoader.GetString(976), 61);
                                dictionary.Add(ResourceKeyLoader.GetString(980), 62);
                                dictionary.Add(ResourceKeyLoader.GetString(984), 63);
                                dictionary.Add(ResourceKeyLoader.GetString(988), 64);
                                dictionary.Add(ResourceKeyLoader.GetString(992), 65);
                                dictionary.Add(ResourceKeyLoader.GetString(996), 66);
                                dictionary.Add(ResourceKeyLoader.GetString(1000), 67);
                                dictionary.Add(ResourceKeyLoader.GetString(1004), 68);
                                dictionary.Add(ResourceKeyLoader.GetString(1008), 69);
                                dictionary.Add(ResourceKeyLoader.GetString(1012), 70);
                                dictionary.Add(ResourceKeyLoader.GetString(1016), 71);
                                // The shared field is assigned only after all 72 entries are in,
                                // so a failure partway leaves it null rather than half built.
                                ResultIndex.Entries = dictionary;
                            }
                            // Names that are not in the table are skipped silently, so extra
                            // entries in a license do not fail the load.
                            if (ResultIndex.Entries.TryGetValue(name, out fieldIndex))
                            {
                                // Indices 0 to 70 each set one field from the pair's value and
                                // continue with the next pair. Index 71 alone breaks out to the
                                // nested property parsing below this switch.
                                switch (fieldIndex)
                                {
                                    case 0:
                                        // IsTrueValue returns true only for one exact string, so
                                        // any other spelling of a flag reads as false.
                                        IsPerpetual = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 1:
                                        IsSubscription = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 2:
                                        // Text fields go through DecodeValue, flags through
                                        // IsTrueValue and counts through ParseInt; the helper used
                                        // for each index fixes how that value has to be written in
                                        // the license.
                                        CustomerName = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 3:
                                        ProductName = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 4:
                                        HasSupport = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 5:
                                        AllowTrial = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 6:
                                        AllowOffline = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 7:
                                        AllowExtension = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 8:
                                        IsLocked = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 9:
                                        IsRevoked = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 10:
                                        HasExpiry = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 11:
                                        IsNetwork = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 12:
                                        IsTeamLicense = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 13:
                                        IsEducation = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 14:
                                        IsBeta = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 15:
                                        ContactEmail = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 16:
                                        IsFloating = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 17:
                                        IsTimeLimited = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 18:
                                        IsCounted = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 19:
                                        IsSeatBased = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 20:
                                        ComponentList = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 21:
                                        IsActive = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 22:
                                        // MaxUsers, like the other integer fields, takes whatever
                                        // ParseInt returns for the value text.
                                        MaxUsers = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 23:
                                        ExtraInfo = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 24:
                                        Version = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 25:
                                        Revision = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 26:
                                        AllowExport = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 27:
                                        RequireActivation = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 28:
                                        GracePeriodDays = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 29:
                                        AllowDowngrade = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 30:
                                        // IssueDate is the only field read through ParseDate.
                                        IssueDate = ParseDate(parts[index * 2 + 1]);
                                        continue;
                                    case 31:
                                        CheckOnline = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 32:
                                        CopyCount = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 33:
                                        AllowDebug = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 34:
                                        Tier = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 35:
                                        IsCommercial = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 36:
                                        Edition = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 37:
                                        IsDeveloper = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 38:
                                        Quota = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 39:
                                        IsDemo = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 40:
                                        AllowPrint = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 41:
                                        AllowCopy = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 42:
                                        AllowShare = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 43:
                                        AllowModify = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 44:
                                        AllowRedistribute = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 45:
                                        AllowTelemetry = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 46:
                                        AllowPlugins = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 47:
                                        AllowScripting = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 48:
                                        AllowNetworkUse = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 49:
                                        AllowOfflineEdit = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 50:
                                        AllowMacros = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 51:
                                        AllowImport = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 52:
                                        IsLegacy = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 53:
                                        AllowPreview = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 54:
                                        AllowAutomation = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 55:
                                        AllowSave = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 56:
                                        OwnerName = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 57:
                                        CompanyName = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 58:
                                        Region = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 59:
                                        Country = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 60:
                                        Language = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 61:
                                        Currency = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 62:
                                        SupportUrl = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 63:
                                        WebsiteUrl = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 64:
                                        ActivationUrl = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 65:
                                        ProductNotes = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 66:
                                        Channel = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 67:
                                        IsTrialExtended = IsTrueValue(parts[index * 2 + 1]);
                                        continue;
                                    case 68:
                                        Seats = ParseInt(parts[index * 2 + 1]);
                                        continue;
                                    case 69:
                                        // This is where the LicenseId field declared above gets
                                        // its value.
                                        LicenseId = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 70:
                                        Fingerprint = DecodeValue(parts[index * 2 + 1]);
                                        continue;
                                    case 71:
                                        // This break leaves only the switch, not the for loop, so
                                        // execution falls through to the property parsing for this
                                        // pair.
                                        break;
                                    default:
                                        continue;
                                }
                                // The value is decoded before the second split. Because of the
                                // outer split on '|', the stored value holds no raw '|', so the
                                // separators of the nested pairs can only appear after
                                // DecodeValue.
                                string propertyText = DecodeValue(parts[index * 2 + 1]);
                                string[] propertyParts = propertyText.Split(new char[] { '|' });
                                // The same pairing rule as the outer loop applies: a decoded
                                // "x|1|y|2" gives the pairs (x, 1) and (y, 2), and an odd trailing
                                // part is dropped.
                                for (int propertyIndex = 0; propertyIndex < propertyParts.Length / 2; propertyIndex++)
                                {
                                    // In both the name and the value, every occurrence of the
                                    // GetString(1020) string is replaced by the GetString(656)
                                    // string before the pair is added. A license with several
                                    // index-71 pairs adds the properties of all of them.
                                    Properties.Add(propertyParts[propertyIndex * 2].Replace(ResourceKeyLoader.GetString(1020), ResourceKeyLoader.GetString(656)), propertyParts[propertyIndex * 2 + 1].Replace(ResourceKeyLoader.GetString(1020), ResourceKeyLoader.GetString(656)));
                                }
                            }
                        }
                    }
                    // This runs after every pair has been read, so it overrides an IsDemo value
                    // from the license wherever that pair appeared. Example: content setting both
                    // the IsDemo flag and CheckOnline to true ends with IsDemo false. Values kept
                    // from an earlier load count here as well.
                    if (RequireActivation || AllowDowngrade || CheckOnline || AllowDebug || IsCommercial || IsDeveloper)
                    {
                        IsDemo = false;
                    }
                }
                catch
                {
                    // Fields, Entries and Properties keep whatever state the parse had reached
                    // when the exception occurred.
                    return false;
                }
                // True means the content parsed without an exception; it says nothing about
                // whether the signature is valid.
                return true;
            }
            /// <summary>
            /// Convert Boolean String To Boolean
            /// </summary>
            /// <param name="value"></param>
            /// <returns></returns>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool IsTrueValue(string value)
            {
                // The comparison is C#'s ordinal, case-sensitive string equality against the
                // string from GetString(268); null, extra spaces or a different case all give
                // false.
                if (value == ResourceKeyLoader.GetString(268)) return true;
                return false;
            }
        }
        #endregion
    }
}
