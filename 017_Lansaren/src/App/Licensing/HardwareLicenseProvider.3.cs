/*
 * Checks and reads signed license blobs laid out as a 4-byte signature length, the signature
 * bytes, then the license bytes. VerifyEncryptedLicense loads the shared key material into
 * SharedKeys on its first successful run, from an encrypted embedded resource. It then checks the
 * signature over the license bytes. ParseLicenseText reads the same layout but checks no signature
 * itself. It decodes the license bytes as pipe-separated key/value text and maps each key through
 * GetFieldIndex's lazily built table to a field assignment.
 */
using App.Security;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace App.Licensing
{
    internal partial class HardwareLicenseProvider : LicenseProvider
    {
        internal partial class LicenseData
        {
            /// <summary>
            /// Maps each field key string to its position 0..71, the number ParseLicenseText
            /// switches on; stays null until the first lookup.
            /// </summary>
            private static Dictionary<string, int> fieldKeys;

            /// <summary>
            /// Returns the key's position in the table, or -1 for a null or unknown key, which
            /// ParseLicenseText's switch drops through its default case.
            /// </summary>
            private static int GetFieldIndex(string key)
            {
                // The table is built on first use from 72 strings taken at every fourth position
                // from 936, so index 0 reads 936, index 1 reads 940 and index 71 reads 1220.
                if (fieldKeys == null)
                {
                    Dictionary<string, int> keys = new Dictionary<string, int>(72);
                    for (int index = 0; index < 72; index++)
                    {
                        keys.Add(PayloadDecryptor.LookupString(936 + index * 4), index);
                    }
                    // The field is assigned only after all 72 adds succeed, so a duplicate string
                    // (Dictionary.Add throws) leaves fieldKeys null and the next call tries again.
                    fieldKeys = keys;
                }
                int result;
                // TryGetValue throws on a null key, so null is screened out here first.
                if (key != null && fieldKeys.TryGetValue(key, out result))
                {
                    return result;
                }
                return -1;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal static bool VerifyEncryptedLicense(byte[] e)
            {
                try
                {
                    // Key loading is attempted on every call until SharedKeys is set; a failure
                    // before the store is created is swallowed and leaves SharedKeys null.
                    if (SharedKeys == null)
                    {
                        BinaryReader br = new BinaryReader(typeof(HardwareLicenseProvider).Assembly.GetManifestResourceStream("fyveapi_test.KeyContainer.enc"));
                        br.BaseStream.Position = 0;
                        // The whole resource is read into memory; its length is cast to int.
                        byte[] mReadFileBytes = br.ReadBytes((int)br.BaseStream.Length);
                        // A 32-byte key and a 16-byte IV are handed to the cipher for CBC
                        // decryption of the resource.
                        byte[] eKey = new byte[32];
                        byte[] eVector = new byte[16];
                        SymmetricAlgorithm mDecryptor = PayloadDecryptor.CreateCipher();
                        mDecryptor.Mode = CipherMode.CBC;

                        ICryptoTransform mICryptoTransform = mDecryptor.CreateDecryptor(eKey, eVector);
                        MemoryStream mMemStream = new MemoryStream();

                        CryptoStream mCryptoStream = new CryptoStream(mMemStream, mICryptoTransform, CryptoStreamMode.Write);

                        mCryptoStream.Write(mReadFileBytes, 0, mReadFileBytes.Length);
                        // FlushFinalBlock processes the last buffered block before the memory
                        // stream is read; without it the final block of decrypted output would be
                        // missing from ToArray.
                        mCryptoStream.FlushFinalBlock();

                        // The decrypted bytes are taken before the streams are closed, since a
                        // closed MemoryStream's data is read through ToArray here and not
                        // afterwards.
                        byte[] UnecryptedBuffer = mMemStream.ToArray();

                        mMemStream.Close();
                        mCryptoStream.Close();
                        br.Close();

                        SharedKeys = new LicenseKeyStore(1024);

                        // ReadChunk advances offSet through the decrypted buffer, so the parts
                        // must be read in this fixed order: Modulus, Exponent, then the six
                        // optional parts.
                        int offSet = 0;
                        SharedKeys.Modulus = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                        SharedKeys.Exponent = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                        // The optional parts are read only when at least two bytes remain. With a
                        // 300-byte buffer, offSet 298 passes (298 < 299) but offSet 299 does not.
                        if (offSet < (UnecryptedBuffer.Length - 1))
                        {
                            SharedKeys.P = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                            SharedKeys.Q = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                            SharedKeys.DP = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                            SharedKeys.DQ = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                            SharedKeys.InverseQ = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                            SharedKeys.D = new LicenseKeyPart(ReadChunk(ref offSet, UnecryptedBuffer));
                        }
                    }
                }
                catch
                {

                }
                // A null blob returns false, but only after the key load above has been attempted.
                if (e == null)
                {
                    return false;
                }
                try
                {
                    MemoryStream mem = new MemoryStream(e);
                    BinaryReader br = new BinaryReader(mem);
                    mem.Position = 0;
                    // The first Int32 (little-endian, as BinaryReader reads it) gives the
                    // signature length N. For a 100-byte blob with N = 64, the signature is 64
                    // bytes and the license is 100 - 4 - 64 = 32 bytes.
                    byte[] signatureBuffer = br.ReadBytes(br.ReadInt32());
                    // The license length is whatever follows the prefix and signature. A negative
                    // count throws and is caught below as false.
                    byte[] licBuffer = br.ReadBytes((int)(mem.Length - 4 - signatureBuffer.Length));
                    br.Close();
                    // The result of VerifySignature over the license bytes with the shared keys
                    // decides the return value directly.
                    if (HardwareLicenseProvider.VerifySignature(SharedKeys, licBuffer, signatureBuffer))
                    {
                        return true;
                    }
                    return false;
                }
                catch
                {
                    // Any read or verification exception, such as a truncated blob or a negative
                    // length, is reported as false.
                    return false;
                }
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool ParseLicenseText(byte[] e)
            {
                try
                {
                    // Uses the same length-prefixed layout as VerifyEncryptedLicense; the
                    // signature bytes are read only to skip past them. A null array makes the
                    // MemoryStream constructor throw, giving false.
                    MemoryStream mem = new MemoryStream(e);
                    BinaryReader br = new BinaryReader(mem);
                    mem.Position = 0;
                    byte[] signatureBuffer = br.ReadBytes(br.ReadInt32());
                    byte[] licBuffer = br.ReadBytes((int)(mem.Length - 4 - signatureBuffer.Length));
                    br.Close();
                    // The license bytes are UTF-16 little-endian text, as Encoding.Unicode decodes
                    // them.
                    string info = Encoding.Unicode.GetString(licBuffer, 0, licBuffer.Length);
                    // Only the two collections are cleared. Scalar fields are not reset, so a
                    // field whose key is absent from this text keeps any value set by an earlier
                    // parse.
                    Entries.Clear();
                    Properties.Clear();

                    // Tokens alternate key, value. Length / 2 drops a trailing unpaired token, so
                    // "a|1|b" yields one pair and ignores "b".
                    string[] values = info.Split(new char[] { '|' });
                    for (int i = 0; i < values.Length / 2; i++)
                    {
                        // Each pair goes through GetFieldIndex. If a key appears twice, the later
                        // value overwrites the earlier one, and unknown keys fall to default and
                        // are skipped.
                        switch (GetFieldIndex(values[i * 2]))
                        {
                            case 0:
                                // Each case converts the value with the parser for the field's
                                // type: ParseBool, ParseString, ParseInt or ParseDate.
                                IsEnabled = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 1:
                                RequiresNetwork = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 2:
                                ContactEmail = ParseString(values[i * 2 + 1]);
                                continue;
                            case 3:
                                ContactPhone = ParseString(values[i * 2 + 1]);
                                continue;
                            case 4:
                                AllowExport = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 5:
                                AllowDebugging = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 6:
                                AllowOffline = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 7:
                                AllowTrial = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 8:
                                AllowExport2 = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 9:
                                AllowPrint = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 10:
                                AllowSave = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 11:
                                AllowUpgrade = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 12:
                                AllowPlugins = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 13:
                                AllowScripting = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 14:
                                AllowScreenshots = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 15:
                                CompanyName = ParseString(values[i * 2 + 1]);
                                continue;
                            case 16:
                                AllowSharing = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 17:
                                ValidateSignature = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 18:
                                AllowTrial2 = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 19:
                                AllowEmbedding = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 20:
                                SupportUrl = ParseString(values[i * 2 + 1]);
                                continue;
                            case 21:
                                AllowRemote = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 22:
                                GracePeriodDays = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 23:
                                DefaultKeyName = ParseString(values[i * 2 + 1]);
                                continue;
                            case 24:
                                MaxRetries = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 25:
                                MaxDevices = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 26:
                                AllowBackup = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 27:
                                AllowCloning = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 28:
                                GracePeriodDays2 = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 29:
                                AllowReporting = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 30:
                                // The expiry field is the only one parsed with ParseDate.
                                ExpiryDate = ParseDate(values[i * 2 + 1]);
                                continue;
                            case 31:
                                AllowImport = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 32:
                                ReminderIntervalDays = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 33:
                                AllowMultiMonitor = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 34:
                                CacheMinutes = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 35:
                                AllowAnalytics = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 36:
                                MaxSeats = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 37:
                                AllowLocalization = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 38:
                                MaxRecords = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 39:
                                // Key 39 sets IsValid directly, but the check after the loop can
                                // still force it to false.
                                IsValid = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 40:
                                AllowAutoUpdate = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 41:
                                AllowCustomization = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 42:
                                AllowThemes = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 43:
                                AllowLogging = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 44:
                                AllowPreview = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 45:
                                AllowConcurrentUse = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 46:
                                AllowTelemetry = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 47:
                                AllowAddons = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 48:
                                AllowSecureMode = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 49:
                                AllowEncryption = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 50:
                                AllowSyncing = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 51:
                                AllowFileAccess = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 52:
                                AllowNetworkAccess = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 53:
                                AllowAccessibility = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 54:
                                AllowPrivateMode = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 55:
                                AllowCloudSync = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 56:
                                HardwareId = ParseString(values[i * 2 + 1]);
                                continue;
                            case 57:
                                LicenseeName = ParseString(values[i * 2 + 1]);
                                continue;
                            case 58:
                                LicenseeEmail = ParseString(values[i * 2 + 1]);
                                continue;
                            case 59:
                                LicenseType = ParseString(values[i * 2 + 1]);
                                continue;
                            case 60:
                                MessageOffline = ParseString(values[i * 2 + 1]);
                                continue;
                            case 61:
                                Edition = ParseString(values[i * 2 + 1]);
                                continue;
                            case 62:
                                BuildTag = ParseString(values[i * 2 + 1]);
                                continue;
                            case 63:
                                MessageNetworkError = ParseString(values[i * 2 + 1]);
                                continue;
                            case 64:
                                Checksum = ParseString(values[i * 2 + 1]);
                                continue;
                            case 65:
                                IssuerName = ParseString(values[i * 2 + 1]);
                                continue;
                            case 66:
                                MessageRenewed = ParseString(values[i * 2 + 1]);
                                continue;
                            case 67:
                                IsSubscription = ParseBool(values[i * 2 + 1]);
                                continue;
                            case 68:
                                HistoryDays = ParseInt(values[i * 2 + 1]);
                                continue;
                            case 69:
                                LastError = ParseString(values[i * 2 + 1]);
                                continue;
                            case 70:
                                Remarks = ParseString(values[i * 2 + 1]);
                                continue;
                            case 71:
                                // Key 71 carries nested key/value pairs; its value is split on '|'
                                // again and each pair is added to Properties.
                                string myExtensionIdentifier = ParseString(values[i * 2 + 1]);
                                var myExtensionIndentifierList = myExtensionIdentifier.Split(new char[] { '|' });
                                // As in the outer loop, an odd trailing token in the nested list
                                // is dropped by the integer division.
                                for (int j = 0; j < myExtensionIndentifierList.Length / 2; j++)
                                {
                                    // Each "||" in a nested key or value is collapsed to a single
                                    // "|" before the pair is added.
                                    Properties.Add(myExtensionIndentifierList[j * 2].Replace("||", "|"), myExtensionIndentifierList[j * 2 + 1].Replace("||", "|"));
                                }
                                continue;
                            default:
                                continue;
                        }
                    }
                    // After all pairs are applied, any one of these six flags being true forces
                    // IsValid to false, whatever key 39 said.
                    if (AllowCloning || AllowReporting || AllowImport || AllowMultiMonitor || AllowAnalytics || AllowLocalization)
                    {
                        IsValid = false;
                    }
                }
                catch
                {
                    // Any exception, including one from a field parser or from Properties.Add,
                    // returns false. Fields set before the failure stay set, and the collections
                    // may already be cleared.
                    return false;
                }
                // True means the text was parsed without an exception; whether the license is
                // valid is read from IsValid, not from this return value.
                return true;
            }
        }
    }
}
