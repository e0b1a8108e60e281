/*
 * Carries product and behaviour settings with their defaults, plus a check of a signed byte
 * payload. The constructor sets the defaults, reading several strings from EncryptedStringTable
 * and Channel from LicenseConstants. VerifySignedPayload splits a length-prefixed signature from
 * the data behind it and passes both to VerifySignature, along with a key built by
 * CreateRsaFromXml. ReadLengthPrefixed is a separate reader for one-byte length prefixes that
 * advances the caller's offset.
 */
using Bootstrap;
using Resources;

using System;
using System.Net.NetworkInformation;
using System.Management;
using System.Collections;
using System.Security.Cryptography;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.AccessControl;
using System.Security.Principal;
using Microsoft.Win32;

namespace Licensing
{
    internal partial class CustomLicenseProvider
    {
        internal partial class LicenseSettings
        {
            internal string Label;
            internal ArrayList Items;
            internal bool AllowTrial;
            internal bool AllowPrint;
            /// <summary>
            /// AllowExport, AllowEdit and AllowSave start false, like every bool the constructor
            /// does not assign, and RetryCount is the one int left at 0.
            /// </summary>
            internal bool AllowExport;
            internal bool AllowEdit;
            internal bool AllowSave;
            internal string Owner;
            internal string OwnerEmail;
            internal bool ShowWatermark;
            internal bool EnforceLimit;
            internal bool CheckOnline;
            internal bool AllowNetwork;
            internal bool AllowTrialReset;
            internal bool LogUsage;
            internal bool AllowOffline;
            internal bool AllowPlugins;
            internal bool AllowScripts;
            internal string Tag;
            internal bool AllowRegistry;
            internal bool AllowUpdates;
            internal bool AllowBeta;
            internal string Product;
            internal bool IsLocked;
            internal int GraceDays;
            internal string Channel;
            internal int WarnDays;
            internal int RetryCount;
            internal bool AllowRemote;
            internal bool UseCache;
            internal int CacheHours;
            internal bool IsSubscription;
            internal DateTime Expiration;
            internal bool AllowRenewal;
            internal int MaxDevices;
            internal bool AllowLogin;
            internal int MaxSessions;
            internal bool AllowGuest;
            internal int TimeoutSeconds;
            internal bool AllowSync;
            internal int Revision;
            internal bool AllowImport;
            internal bool ShowSplash;
            internal bool ShowAbout;
            internal bool ShowHelp;
            internal bool ShowNews;
            internal bool ShowTips;
            internal bool ShowBanner;
            internal bool ShowDialog;
            internal bool ShowStatus;
            internal bool ShowMenu;
            internal bool ShowToolbar;
            internal bool ShowFooter;
            internal bool ShowHeader;
            internal bool ShowSidebar;
            internal bool AllowRestore;
            internal bool AllowBackup;
            internal bool AllowCustomize;
            internal string ProductName;
            internal string VendorName;
            internal string SupportUrl;
            internal string PurchaseUrl;
            internal string ActivationUrl;
            internal string RenewUrl;
            internal string ContactEmail;
            internal string PrivacyUrl;
            internal string TermsUrl;
            internal string HelpUrl;
            internal string LogoUrl;
            internal bool AllowRevalidate;
            internal int RevalidateDays;
            internal string Reserved;
            internal string Salt;
            internal Hashtable ValueMap;
            /// <summary>
            /// Static, so one value is shared by all LicenseSettings instances; the constructor
            /// does not assign it.
            /// </summary>
            internal static KeyStore CurrentState;

            /// <summary>
            /// Items and ValueMap are created empty, so callers can add to them without a null
            /// check. Every string field gets either "" or a table string, so none starts null.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseSettings()
            {
                ProbeHooks.WarmUp();
                Label = "";
                Items = new ArrayList();
                AllowTrial = true;
                AllowPrint = true;
                Owner = "";
                OwnerEmail = "";
                CheckOnline = true;
                LogUsage = true;
                Tag = "";
                AllowRegistry = true;
                Product = EncryptedStringTable.LookupString(1060);
                GraceDays = 28;
                // Reading ChannelKey makes LicenseConstants run its static constructor first if it
                // has not run yet, so Channel receives the filled-in value.
                Channel = LicenseConstants.ChannelKey;
                WarnDays = 5;
                CacheHours = 31;
                // Set to one day after the moment of construction, time of day included, so
                // instances made at different times hold different values.
                Expiration = DateTime.Now.AddDays(1);
                MaxDevices = 20;
                MaxSessions = 10;
                TimeoutSeconds = 60;
                Revision = 1;
                ShowSplash = true;
                ShowAbout = true;
                ShowHelp = true;
                ShowNews = true;
                ShowTips = true;
                ShowBanner = true;
                ShowDialog = true;
                ShowStatus = true;
                ShowMenu = true;
                ShowToolbar = true;
                ShowFooter = true;
                ShowHeader = true;
                AllowRestore = true;
                AllowBackup = true;
                AllowCustomize = true;
                ProductName = EncryptedStringTable.LookupString(1064);
                VendorName = EncryptedStringTable.LookupString(1068);
                SupportUrl = EncryptedStringTable.LookupString(1072);
                PurchaseUrl = EncryptedStringTable.LookupString(1076);
                ActivationUrl = EncryptedStringTable.LookupString(1080);
                RenewUrl = EncryptedStringTable.LookupString(1084);
                ContactEmail = EncryptedStringTable.LookupString(1088);
                PrivacyUrl = EncryptedStringTable.LookupString(1092);
                TermsUrl = EncryptedStringTable.LookupString(1096);
                HelpUrl = EncryptedStringTable.LookupString(1100);
                LogoUrl = EncryptedStringTable.LookupString(1104);
                AllowRevalidate = true;
                RevalidateDays = 90;
                Reserved = "";
                Salt = EncryptedStringTable.LookupString(1108);
                ValueMap = new Hashtable();

            }

            /// <summary>
            /// Expected layout is a 4-byte little-endian length n, then n signature bytes, then the
            /// data up to the end. For example, a 360-byte payload with n = 256 gives 360 − 4 − 256
            /// = 100 data bytes. Any exception returns false rather than throwing, whether from a
            /// null or empty payload or a negative n.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool VerifySignedPayload(byte[] payload)
            {
                try
                {
                    MemoryStream stream = new MemoryStream(payload);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    int length = reader.ReadInt32();
                    byte[] signature = reader.ReadBytes(length);
                    // Uses signature.Length rather than n. When n runs past the end, ReadBytes
                    // returns only what is left, and the data part comes out empty.
                    byte[] data = reader.ReadBytes((int)(stream.Length - 4 - signature.Length));
                    reader.Close();
                    if (VerifySignature(CreateRsaFromXml(EncryptedStringTable.LookupString(672), 2048), data, signature))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                catch
                {
                    return false ;
                }
            }
            /// <summary>
            /// The byte at offset gives the length, 0 to 255, and offset moves past both the prefix
            /// and the body. With offset 0 and source[0] = 3, it copies bytes 1 to 3 and leaves
            /// offset at 4. A length reaching past the end of source makes Array.Copy throw before
            /// offset is changed.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            private static byte[] ReadLengthPrefixed(ref int offset, byte[] source)
            {
                byte[] result = new byte[(int)source[offset]];
                Array.Copy(source, offset + 1, result, 0, result.Length);
                offset = offset + 1 + result.Length;
                return result;
            }
        }
    }
}
