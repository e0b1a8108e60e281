/*
 * Stores a license record as encrypted text, holds license options with their defaults, checks
 * signed license data, and reads machine identifiers. StoredKeyNames resolves the field names
 * once, from string lookups. LicenseRecord writes its fields as alternating name and value pieces,
 * encrypts them in CBC mode, encodes the result as Base64, and DecryptRecord reverses these steps
 * with the same key and iv. LicenseData sets option defaults and checks an RSA signature over a
 * blob that starts with a length prefix. The static helpers query WMI or a native adapter call;
 * all but GetSmbiosUuid cache their first result in static fields, including an empty result after
 * a failure.
 */
namespace App.Licensing {
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.IO;
    using System.Management;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography;
    using System.Text;
    using App.Security;

    internal partial class HardwareLicenseProvider : LicenseProvider {
        
        /// <summary>
        /// Holds the names that tag each value in a serialized LicenseRecord. VersionKey through
        /// ContactKey are the twelve names that SerializeRecord writes and DecryptRecord
        /// recognises. LicenseData uses FieldKey14 as its default key name.
        /// </summary>
        internal class StoredKeyNames {
            internal static string FieldKey01;

            internal static string FieldKey02;

            internal static string FieldKey03;

            internal static string FieldKey04;

            internal static string FieldKey05;

            internal static string FieldKey06;

            internal static string FieldKey07;

            internal static string FieldKey08;

            internal static string FieldKey09;

            internal static string FieldKey10;

            internal static string FieldKey11;

            internal static string FieldKey12;

            internal static string FieldKey13;

            internal static string FieldKey14;

            internal static string FieldKey15;

            internal static string FieldKey16;

            internal static string FieldKey17;

            internal static string FieldKey18;

            internal static string FieldKey19;

            internal static string FieldKey20;

            internal static string FieldKey21;

            internal static string FieldKey22;

            internal static string FieldKey23;

            internal static string FieldKey24;

            internal static string FieldKey25;

            internal static string FieldKey26;

            internal static string VersionKey;

            internal static string CountKey;

            internal static string FormatKey;

            internal static string FlagsKey;

            internal static string SizeKey;

            internal static string IssuedKey;

            internal static string CheckedKey;

            internal static string NameKey;

            internal static string ExpiryKey;

            internal static string EnabledKey;

            internal static string OwnerKey;

            internal static string ContactKey;

            internal static string FieldKey39;

            internal static string FieldKey40;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public StoredKeyNames() {
                d.Bootstrapper.SLV0fFIsptsZtjvFft17();
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            static StoredKeyNames() {
                d.Bootstrapper.SLV0fFIsptsZtjvFft17();
                FieldKey01 = PayloadDecryptor.LookupString(700);
                FieldKey02 = PayloadDecryptor.LookupString(704);
                FieldKey03 = PayloadDecryptor.LookupString(708);
                FieldKey04 = PayloadDecryptor.LookupString(712);
                FieldKey05 = PayloadDecryptor.LookupString(716);
                FieldKey06 = PayloadDecryptor.LookupString(720);
                FieldKey07 = PayloadDecryptor.LookupString(724);
                FieldKey08 = PayloadDecryptor.LookupString(728);
                FieldKey09 = PayloadDecryptor.LookupString(732);
                FieldKey10 = PayloadDecryptor.LookupString(736);
                FieldKey11 = PayloadDecryptor.LookupString(740);
                FieldKey12 = PayloadDecryptor.LookupString(744);
                FieldKey13 = PayloadDecryptor.LookupString(748);
                FieldKey14 = PayloadDecryptor.LookupString(752);
                FieldKey15 = PayloadDecryptor.LookupString(756);
                FieldKey16 = PayloadDecryptor.LookupString(760);
                FieldKey17 = PayloadDecryptor.LookupString(764);
                FieldKey18 = PayloadDecryptor.LookupString(768);
                FieldKey19 = PayloadDecryptor.LookupString(772);
                FieldKey20 = PayloadDecryptor.LookupString(776);
                FieldKey21 = PayloadDecryptor.LookupString(780);
                FieldKey22 = PayloadDecryptor.LookupString(784);
                FieldKey23 = PayloadDecryptor.LookupString(788);
                FieldKey24 = PayloadDecryptor.LookupString(792);
                FieldKey25 = PayloadDecryptor.LookupString(796);
                FieldKey26 = PayloadDecryptor.LookupString(800);
                VersionKey = PayloadDecryptor.LookupString(804);
                CountKey = PayloadDecryptor.LookupString(808);
                FormatKey = PayloadDecryptor.LookupString(812);
                FlagsKey = PayloadDecryptor.LookupString(816);
                SizeKey = PayloadDecryptor.LookupString(820);
                IssuedKey = PayloadDecryptor.LookupString(824);
                CheckedKey = PayloadDecryptor.LookupString(828);
                NameKey = PayloadDecryptor.LookupString(832);
                ExpiryKey = PayloadDecryptor.LookupString(836);
                EnabledKey = PayloadDecryptor.LookupString(840);
                OwnerKey = PayloadDecryptor.LookupString(844);
                ContactKey = PayloadDecryptor.LookupString(848);
                FieldKey39 = PayloadDecryptor.LookupString(852);
                FieldKey40 = PayloadDecryptor.LookupString(856);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public HardwareLicenseProvider() {
        }

        /// <summary>
        /// A flat set of dates, counters and texts that SerializeRecord writes and DecryptRecord
        /// reads back. Both calls must get the same key and iv. Any field missing from a payload
        /// keeps the value the constructor set.
        /// </summary>
        internal class LicenseRecord {
            internal DateTime IssuedDate;

            internal DateTime CheckedDate;

            internal DateTime ExpiryDate;

            internal int VersionNumber;

            internal int RecordCount;

            internal int RecordFormat;

            internal ulong RecordSize;

            internal int RecordFlags;

            internal string LicenseName;

            internal bool IsEnabled;

            internal string OwnerName;

            internal string ContactInfo;

            /// <summary>
            /// Working buffer for SerializeRecord, which AppendField and AppendValue extend. After
            /// SerializeRecord returns, it holds the Base64 output.
            /// </summary>
            private string payloadText;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseRecord() {
                d.Bootstrapper.SLV0fFIsptsZtjvFft17();
                // Only the date part is kept, because ParseDate rebuilds just year, month and day.
                // A value taken from a round trip therefore matches this default.
                IssuedDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                CheckedDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                // A date far in the past is the expiry until a payload supplies ExpiryKey.
                ExpiryDate = new DateTime(1700, 1, 1);
                RecordFormat = 1;
                LicenseName = "";
                IsEnabled = true;
                OwnerName = "";
                ContactInfo = "";
                payloadText = "";
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool DecryptRecord(string payload, byte[] key, byte[] iv) {
                byte[] cipherBytes = Convert.FromBase64String(payload);
                // The algorithm object is switched to CBC, as in SerializeRecord. The key and iv
                // must equal the ones used to encrypt.
                SymmetricAlgorithm algorithm = PayloadDecryptor.kk();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(cipherBytes, 0, cipherBytes.Length);
                cryptoStream.FlushFinalBlock();
                byte[] plainBytes = output.ToArray();
                output.Close();
                cryptoStream.Close();
                // Decodes as UTF-16, which matches the Encoding.Unicode.GetBytes call in
                // SerializeRecord.
                payload = Encoding.Unicode.GetString(plainBytes, 0, plainBytes.Length);    
                string[] parts;
                int index;
                try {
                    // Even indices are read as names and odd indices as their values. The loop
                    // runs parts.Length / 2 times, so a trailing unpaired piece is ignored. For
                    // example, 5 parts give pairs (0,1) and (2,3). A value that contains '|'
                    // shifts every pair after it.
                    parts = payload.Split('|');
                    // Unknown names are skipped. A duplicated name overwrites the earlier value.
                    // If a pair throws partway through, fields assigned by earlier pairs stay set
                    // even though the method returns false.
                    for (index = 0; index < parts.Length / 2; index++) {
                        if (parts[index * 2] == StoredKeyNames.VersionKey) {
                            VersionNumber = ParseInt(parts[index * 2 + 1]);
                        }            
                        else if (parts[index * 2] == StoredKeyNames.CountKey) {
                            RecordCount = ParseInt(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.FormatKey) {
                            RecordFormat = ParseInt(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.FlagsKey) {
                            RecordFlags = ParseInt(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.SizeKey) {
                            RecordSize = ParseULong(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.IssuedKey) {
                            IssuedDate = ParseDate(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.CheckedKey) {
                            CheckedDate = ParseDate(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.ExpiryKey) {
                            ExpiryDate = ParseDate(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.EnabledKey) {
                            IsEnabled = ParseBool(parts[index * 2 + 1]);
                        } else if (parts[index * 2] == StoredKeyNames.NameKey) {
                            LicenseName = parts[index * 2 + 1];
                        } else if (parts[index * 2] == StoredKeyNames.OwnerKey) {
                            OwnerName = parts[index * 2 + 1];
                        } else if (parts[index * 2] == StoredKeyNames.ContactKey) {
                            ContactInfo = parts[index * 2 + 1];
                        }
                    }
                }
                catch {
                    return false;
                }
                return true;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool ParseBool(string value) {
                // Returns true only when the value exactly equals the text at lookup 468, which
                // AppendValue writes for true. Any other text, including the token written for
                // false, returns false.
                if (value == PayloadDecryptor.LookupString(468)) {
                    return true;
                }
                return false;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal int ParseInt(string value) {
                // Convert.ToInt32 returns 0 for a null string. It throws FormatException for text
                // that is not a number and OverflowException for a value outside the int range.
                // DecryptRecord catches both.
                return Convert.ToInt32(value);
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal ulong ParseULong(string value) {
                // Text for a negative number, such as "-1", throws OverflowException, because the
                // target type is unsigned.
                return Convert.ToUInt64(value);
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal DateTime ParseDate(string value) {
                // Reads fixed positions: characters 0 to 3 are the year, 4 to 5 the month and 6 to
                // 7 the day. Anything after the eighth character is ignored. A string shorter than
                // eight characters throws ArgumentOutOfRangeException, and a month or day out of
                // range throws from the DateTime constructor.
                string year = value.Substring(0, 4);
                string month = value.Substring(4, 2);
                string day = value.Substring(6, 2);
                return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal string SerializeRecord(byte[] key, byte[] iv) {
                // The reset is required. AppendField leaves out the leading separator only when
                // the buffer is empty, and without it a second call would append to the previous
                // Base64 output.
                payloadText = "";
                AppendField(StoredKeyNames.VersionKey);
                AppendValue(VersionNumber);
                AppendField(StoredKeyNames.CountKey);
                AppendValue(RecordCount);
                AppendField(StoredKeyNames.FormatKey);
                AppendValue(RecordFormat);
                AppendField(StoredKeyNames.FlagsKey);
                AppendValue(RecordFlags);
                AppendField(StoredKeyNames.SizeKey);
                AppendValue(RecordSize);
                AppendField(StoredKeyNames.IssuedKey);
                AppendValue(IssuedDate);
                AppendField(StoredKeyNames.CheckedKey);
                AppendValue(CheckedDate);
                AppendField(StoredKeyNames.ExpiryKey);
                AppendValue(ExpiryDate);
                AppendField(StoredKeyNames.EnabledKey);
                AppendValue(IsEnabled);
                AppendField(StoredKeyNames.NameKey);
                AppendValue(LicenseName);
                AppendField(StoredKeyNames.OwnerKey);
                AppendValue(OwnerName);
                AppendField(StoredKeyNames.ContactKey);
                AppendValue(ContactInfo);
                byte[] plainBytes = Encoding.Unicode.GetBytes(payloadText);
                SymmetricAlgorithm algorithm = PayloadDecryptor.kk();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, encryptor, CryptoStreamMode.Write);
                cryptoStream.Write(plainBytes, 0, plainBytes.Length);
                cryptoStream.FlushFinalBlock();
                byte[] cipherBytes = output.ToArray();
                output.Close();
                cryptoStream.Close();
                // Keeps the result in payloadText as well as returning it. DecryptRecord must be
                // given the same key and iv to read it back.
                payloadText = Convert.ToBase64String(cipherBytes);
                return payloadText;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void AppendField(string name) {
                // A separator goes before every name except the first. AppendValue always writes
                // one before its value, so the layout runs name, separator, value, separator,
                // name.
                if (payloadText.Length > 0) {
                    payloadText += PayloadDecryptor.LookupString(860);
                }
                payloadText += name;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void AppendValue(object value) {
                payloadText += PayloadDecryptor.LookupString(860);
                // Checks the value's runtime type in order: int, DateTime, ulong, string, then
                // bool. A boxed long or double, or a null string field, matches none of these and
                // reaches the throw at the end.
                if (value is int) {
                    payloadText += ((int)value).ToString();
                    return;
                }
                if (value is DateTime) {
                    // ParseDate reads this back by fixed position, so the year must come out four
                    // characters wide and the month and day two characters each.
                    payloadText = payloadText + ((DateTime)value).Year.ToString(PayloadDecryptor.LookupString(864)) + ((DateTime)value).Month.ToString(PayloadDecryptor.LookupString(868)) + ((DateTime)value).Day.ToString(PayloadDecryptor.LookupString(868));
                    return;
                }
                if (value is ulong) {
                    payloadText += ((ulong)value).ToString();
                    return;
                }
                if (value is string) {
                    payloadText += value.ToString();
                    return;
                }
                if (value is bool) {
                    if ((bool)value) {
                        payloadText += PayloadDecryptor.LookupString(468);
                        return;
                    }
                    payloadText += PayloadDecryptor.LookupString(872);
                    return;
                }
                // SerializeRecord passes only int, ulong, DateTime, bool and string values. Within
                // it, this throw is reached only when LicenseName, OwnerName or ContactInfo has
                // been set to null.
                throw new Exception(PayloadDecryptor.LookupString(876));
            }
        }

        internal partial class LicenseData {
            internal string Notes;

            internal ArrayList Entries;

            internal bool AllowDebugging;

            internal bool AllowOffline;

            internal bool AllowTrial;

            internal bool IsEnabled;

            internal bool RequiresNetwork;

            internal string ContactEmail;

            internal string ContactPhone;

            internal bool AllowExport;

            internal bool AllowExport2;

            internal bool AllowPrint;

            internal bool AllowSave;

            internal bool AllowSharing;

            internal bool AllowUpgrade;

            internal bool AllowPlugins;

            internal bool AllowScripting;

            internal bool AllowScreenshots;

            internal string CompanyName;

            internal bool ValidateSignature;

            internal bool AllowTrial2;

            internal bool AllowEmbedding;

            internal string SupportUrl;

            internal bool AllowRemote;

            internal int GracePeriodDays;

            internal string DefaultKeyName;

            internal int MaxRetries;

            internal int MaxDevices;

            internal bool AllowBackup;

            internal bool AllowCloning;

            internal int GracePeriodDays2;

            internal bool AllowReporting;

            internal DateTime ExpiryDate;

            internal bool AllowImport;

            internal int ReminderIntervalDays;

            internal bool AllowMultiMonitor;

            internal int CacheMinutes;

            internal bool AllowAnalytics;

            internal int MaxSeats;

            internal bool AllowLocalization;

            internal int MaxRecords;

            internal bool IsValid;

            internal bool AllowAutoUpdate;

            internal bool AllowCustomization;

            internal bool AllowThemes;

            internal bool AllowLogging;

            internal bool AllowPreview;

            internal bool AllowConcurrentUse;

            internal bool AllowTelemetry;

            internal bool AllowAddons;

            internal bool AllowCloudSync;

            internal bool AllowSecureMode;

            internal bool AllowEncryption;

            internal bool AllowSyncing;

            internal bool AllowFileAccess;

            internal bool AllowNetworkAccess;

            internal bool AllowPrivateMode;

            internal bool AllowAccessibility;

            internal string HardwareId;

            internal string LicenseeName;

            internal string LicenseeEmail;

            internal string LicenseType;

            internal string MessageOffline;

            internal string Edition;

            internal string MessageRenewed;

            internal string BuildTag;

            internal string MessageNetworkError;

            internal string Checksum;

            internal string IssuerName;

            internal bool IsSubscription;

            internal int HistoryDays;

            internal string LastError;

            internal string Remarks;

            internal Hashtable Properties;

            /// <summary>
            /// Static, so every LicenseData instance shares it. It is not assigned anywhere in this
            /// file.
            /// </summary>
            internal static LicenseKeyStore SharedKeys;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseData() {
                d.Bootstrapper.SLV0fFIsptsZtjvFft17();
                Notes = "";
                Entries = new ArrayList();
                AllowDebugging = true;
                AllowOffline = true;
                ContactEmail = "";
                ContactPhone = "";
                AllowPrint = true;
                AllowUpgrade = true;
                CompanyName = "";
                ValidateSignature = true;
                SupportUrl = PayloadDecryptor.LookupString(880);
                GracePeriodDays = 28;
                DefaultKeyName = StoredKeyNames.FieldKey14;
                MaxRetries = 5;
                GracePeriodDays2 = 31;
                // Unlike the dates in LicenseRecord, this keeps the current time of day and lies
                // one day ahead.
                ExpiryDate = DateTime.Now.AddDays(1.0);
                ReminderIntervalDays = 20;
                CacheMinutes = 10;
                MaxSeats = 60;
                MaxRecords = 1;
                AllowAutoUpdate = true;
                AllowCustomization = true;
                AllowThemes = true;
                AllowLogging = true;
                AllowPreview = true;
                AllowConcurrentUse = true;
                AllowTelemetry = true;
                AllowAddons = true;
                AllowCloudSync = true;
                AllowSecureMode = true;
                AllowEncryption = true;
                AllowSyncing = true;
                AllowNetworkAccess = true;
                AllowPrivateMode = true;
                AllowAccessibility = true;
                HardwareId = PayloadDecryptor.LookupString(884);
                LicenseeName = PayloadDecryptor.LookupString(888);
                LicenseeEmail = PayloadDecryptor.LookupString(892);
                LicenseType = PayloadDecryptor.LookupString(896);
                MessageOffline = PayloadDecryptor.LookupString(900);
                Edition = PayloadDecryptor.LookupString(904);
                MessageRenewed = PayloadDecryptor.LookupString(908);
                BuildTag = PayloadDecryptor.LookupString(912);
                MessageNetworkError = PayloadDecryptor.LookupString(916);
                Checksum = PayloadDecryptor.LookupString(920);
                IssuerName = PayloadDecryptor.LookupString(924);
                IsSubscription = true;
                HistoryDays = 90;
                LastError = "";
                Remarks = PayloadDecryptor.LookupString(928);
                Properties = new Hashtable();
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool VerifySignature(byte[] data) {
                try {
                    MemoryStream stream = new MemoryStream(data);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0L;
                    // If N is larger than the bytes left, ReadBytes returns the shorter remainder,
                    // and the content length on the next line adjusts to match. A negative N
                    // throws, and the catch turns that into false.
                    byte[] signature = reader.ReadBytes(reader.ReadInt32());               
                    byte[] content = reader.ReadBytes((int)(stream.Length - 4L - signature.Length));
                    reader.Close();
                    if (HardwareLicenseProvider.VerifySignature(HardwareLicenseProvider.CreateRsaKey(PayloadDecryptor.LookupString(484), 2048), content, signature)) {
                        return true;
                    }
                    return false;
                }
                catch {
                    return false;
                }
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            private static byte[] ReadChunk(ref int offset, byte[] buffer) {
                byte[] chunk = new byte[buffer[offset]];
                Array.Copy(buffer, offset + 1, chunk, 0, chunk.Length);
                offset = offset + 1 + chunk.Length;
                return chunk;
            }
        }

        private uint schemaVersion = 1U;

        /// <summary>
        /// This and the five predicates after it return fixed values and inspect nothing: true,
        /// false, true, false, true, false.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsSecureModeEnabled() {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsDebugModeEnabled() {
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsTrialAllowed() {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsSandboxed() {
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsLicensedHost() {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsTamperDetected() {
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetMacAddressFromWmi() {
            if (!hasTempPath) {
                try {
                    hasTempPath = true;
                    ManagementObjectCollection instances = GetWmiInstances(PayloadDecryptor.LookupString(640));
                    macAddressCache = GetWmiPropertyValue(instances, PayloadDecryptor.LookupString(604)) + GetWmiPropertyValue(instances, PayloadDecryptor.LookupString(644)) + GetWmiPropertyValue(instances, PayloadDecryptor.LookupString(648)) + GetWmiPropertyValue(instances, PayloadDecryptor.LookupString(652));
                }
                catch {
                    macAddressCache = "";
                }
            }
            return macAddressCache;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetDiskSerial() {
            if (!diskSerialLoaded) {
                try {
                    diskSerialLoaded = true;
                    configPath = QueryWmiProperty(PayloadDecryptor.LookupString(656), PayloadDecryptor.LookupString(608));
                }
                catch {
                    configPath = "";
                }
            }
            return configPath;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetPhysicalAdapterSerial() {
            if (adapterSerialLoaded) {
                return adapterSerialCache;
            }
            // The flag and the empty cache are set first, so every later call returns the cached
            // value without querying again, whether this call found a serial or not.
            adapterSerialLoaded = true;
            adapterSerialCache = "";
            try {
                ArrayList servers = new ArrayList();
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(PayloadDecryptor.LookupString(660));
                foreach (ManagementObject configuration in searcher.Get()) {
                    if (configuration[PayloadDecryptor.LookupString(664)] != null && configuration[PayloadDecryptor.LookupString(668)] != null && configuration[PayloadDecryptor.LookupString(668)].ToString() != PayloadDecryptor.LookupString(672) && configuration[PayloadDecryptor.LookupString(668)].ToString() != PayloadDecryptor.LookupString(676)) {
                        servers.Add(configuration[PayloadDecryptor.LookupString(664)].ToString());
                    }
                }
                searcher = new ManagementObjectSearcher(PayloadDecryptor.LookupString(680));
                ManagementObjectCollection adapters = searcher.Get();
                foreach (string server in servers) {
                    foreach (ManagementObject adapter in adapters) {
                        if (adapter[PayloadDecryptor.LookupString(684)] != null) {
                            string adapterKey = adapter[PayloadDecryptor.LookupString(684)].ToString();
                            if (adapterKey == server && adapter[PayloadDecryptor.LookupString(608)] != null) {
                                object serial = adapter[PayloadDecryptor.LookupString(608)];
                                // An empty value, or one that starts with the control character
                                // U+001F, rejects the candidate. break leaves only the inner loop,
                                // so the search moves on to the next collected key.
                                if (serial == null || serial.ToString() == string.Empty || serial.ToString()[0] == Convert.ToChar(31)) {
                                    break;
                                }
                                adapterSerialCache = serial.ToString().Trim();
                                return adapterSerialCache;
                            }
                        }
                    }
                }    
            }
            catch {
                adapterSerialCache = "";
            }
            return "";
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetAdapterSerialByMac() {
            if (adapterMacSerialLoaded) {
                return adapterMacSerialCache;
            }
            adapterMacSerialLoaded = true;
            adapterMacSerialCache = "";
            try {
                ArrayList servers = new ArrayList();
                Dictionary<string, string> serialsByServer = new Dictionary<string, string>();
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(PayloadDecryptor.LookupString(660));
                foreach (ManagementObject configuration in searcher.Get()) {
                    if (configuration[PayloadDecryptor.LookupString(664)] != null && configuration[PayloadDecryptor.LookupString(668)] != null && configuration[PayloadDecryptor.LookupString(668)].ToString() != PayloadDecryptor.LookupString(672) && configuration[PayloadDecryptor.LookupString(668)].ToString() != PayloadDecryptor.LookupString(676)) {
                        servers.Add(configuration[PayloadDecryptor.LookupString(664)].ToString());
                        if (configuration[PayloadDecryptor.LookupString(608)] != null && configuration[PayloadDecryptor.LookupString(608)].ToString().Trim().Length > 0) {
                            // If two objects share a key, the later value replaces the earlier one
                            // in the dictionary.
                            serialsByServer[configuration[PayloadDecryptor.LookupString(664)].ToString()] = configuration[PayloadDecryptor.LookupString(608)].ToString().Trim();
                        }
                    }
                }
                searcher = new ManagementObjectSearcher(PayloadDecryptor.LookupString(680));
                ManagementObjectCollection adapters = searcher.Get();
                foreach (string server in servers) {
                    foreach (ManagementObject adapter in adapters) {
                        if (adapter[PayloadDecryptor.LookupString(684)] != null) {
                            string adapterKey = adapter[PayloadDecryptor.LookupString(684)].ToString();
                            if (adapterKey == server && serialsByServer.ContainsKey(adapterKey)) {
                                adapterMacSerialCache = serialsByServer[adapterKey];
                                return adapterMacSerialCache;
                            }
                        }
                    }
                }
            }
            catch {
            }
            return "";
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetDiskDeviceId() {
            if (!deviceIdLoaded) {
                deviceIdLoaded = true;
                try {
                    string serial = string.Empty;
                    ManagementClass diskClass = new ManagementClass(PayloadDecryptor.LookupString(688));
                    ManagementObjectCollection disks = diskClass.GetInstances();
                    foreach (ManagementObject disk in disks) {
                        // The try around each object means a single bad object is skipped rather
                        // than ending the whole scan.
                        try {
                            if (serial == string.Empty && disk.Properties[PayloadDecryptor.LookupString(692)] != null && disk.Properties[PayloadDecryptor.LookupString(692)].Value != null) {
                                serial = disk.Properties[PayloadDecryptor.LookupString(692)].Value.ToString();
                                if (serial.Length > 0 && serial.IndexOf(PayloadDecryptor.LookupString(696)) >= 0) {
                                    serial = "";
                                }
                                if (disk.Properties[PayloadDecryptor.LookupString(668)] != null && disk.Properties[PayloadDecryptor.LookupString(668)].Value != null) {
                                    if (disk.Properties[PayloadDecryptor.LookupString(668)].Value.ToString() == PayloadDecryptor.LookupString(672)) {
                                        serial = "";
                                    }
                                    if (disk.Properties[PayloadDecryptor.LookupString(668)].Value.ToString() == PayloadDecryptor.LookupString(676)) {
                                        serial = "";
                                    }
                                }
                                if (serial.Length == 0) {
                                    serial = string.Empty;
                                } else {
                                    break;
                                }
                            }
                        }
                        catch {
                        }
                    }
                    if (serial == string.Empty) {
                        serial = "";
                    }
                    deviceIdCache = serial;
                    if (deviceIdCache.Length > 0) {
                        // Keeps only the text after the last backslash. For example, "A\B\C"
                        // becomes "C", and a value with no backslash is kept whole.
                        string[] segments = deviceIdCache.Split('\\');
                        deviceIdCache = segments[segments.Length - 1];
                    }
                }
                catch {
                    deviceIdCache = "";
                }
            }
            return deviceIdCache;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetSmbiosUuid() {
            string result = string.Empty;
            try {
                long size = Marshal.SizeOf(typeof(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF));
                IntPtr buffer = Marshal.AllocHGlobal(new IntPtr(size));
                int status = GetAdaptersInfo(buffer, ref size);
                if (status == 111) {
                    buffer = Marshal.ReAllocHGlobal(buffer, new IntPtr(size));
                    status = GetAdaptersInfo(buffer, ref size);
                }
                // Status 0 is the only success path. Only the first structure in the buffer is
                // read, and for each of its first GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON entries of
                // JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ, the value is formatted with lookup 552 and
                // appended.
                if (status == 0) {
                    IntPtr current = buffer;
                    COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF info = (COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF)Marshal.PtrToStructure(current, typeof(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF));
                    for (int index = 0; index < (int)info.GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON; index++) {
                        result += info.JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ[index].ToString(PayloadDecryptor.LookupString(552));
                    }
                    Marshal.FreeHGlobal(buffer);
                } else {
                    Marshal.FreeHGlobal(buffer);
                }
            }
            catch {
            }
            // Any other status, or an exception, leaves the result as an empty string.
            if (result == string.Empty) {
                result = "";
            }
            return result;
        }
    }
}
