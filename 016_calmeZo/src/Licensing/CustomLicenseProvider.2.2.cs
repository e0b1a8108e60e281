/*
 * Holds forty lookup strings that name the fields of the licence record and the settings. The
 * static constructor fills all of them from EncryptedStringTable in one pass, before any member of
 * LicenseConstants is first used. LicenseData writes and matches its twelve record fields by
 * EditionKey through CompanyKey, and LicenseSettings copies ChannelKey into its Channel default,
 * so both rely on that initialisation having run. The fields are plain mutable statics, so a value
 * changed at runtime changes what every later serialise and parse uses.
 */
using Bootstrap;
using Resources;
using System.Net.NetworkInformation;
using System.Management;
using System.Security.Cryptography;
using System.Runtime.CompilerServices;
using System.Security.AccessControl;
using System.Security.Principal;
using Microsoft.Win32;

namespace Licensing
{
    internal partial class CustomLicenseProvider
    {
        internal class LicenseConstants
        {
            /// <summary>
            /// Creating an instance only runs ProbeHooks.WarmUp; the key strings live in static
            /// fields, so an instance carries no data of its own.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseConstants()
            {
                ProbeHooks.WarmUp();
            }
            /// <summary>
            /// Runs ProbeHooks.WarmUp first, then reads table entries 880 to 1036 in steps of four,
            /// one per field in declaration order: (1036 − 880) / 4 + 1 = 40 lookups for 40 fields.
            /// Each index is tied to exactly one field, so a new key needs its own index.
            /// </summary>
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            static LicenseConstants()
            {
                ProbeHooks.WarmUp();
                SettingKey01 = EncryptedStringTable.LookupString(880);
                SettingKey02 = EncryptedStringTable.LookupString(884);
                SettingKey03 = EncryptedStringTable.LookupString(888);
                SettingKey04 = EncryptedStringTable.LookupString(892);
                SettingKey05 = EncryptedStringTable.LookupString(896);
                SettingKey06 = EncryptedStringTable.LookupString(900);
                SettingKey07 = EncryptedStringTable.LookupString(904);
                SettingKey08 = EncryptedStringTable.LookupString(908);
                SettingKey09 = EncryptedStringTable.LookupString(912);
                SettingKey10 = EncryptedStringTable.LookupString(916);
                SettingKey11 = EncryptedStringTable.LookupString(920);
                SettingKey12 = EncryptedStringTable.LookupString(924);
                SettingKey13 = EncryptedStringTable.LookupString(928);
                // ChannelKey sits at index 932 in the middle of the SettingKey run.
                // LicenseSettings gives this value to Channel by default.
                ChannelKey = EncryptedStringTable.LookupString(932);
                SettingKey15 = EncryptedStringTable.LookupString(936);
                SettingKey16 = EncryptedStringTable.LookupString(940);
                SettingKey17 = EncryptedStringTable.LookupString(944);
                SettingKey18 = EncryptedStringTable.LookupString(948);
                SettingKey19 = EncryptedStringTable.LookupString(952);
                SettingKey20 = EncryptedStringTable.LookupString(956);
                SettingKey21 = EncryptedStringTable.LookupString(960);
                SettingKey22 = EncryptedStringTable.LookupString(964);
                SettingKey23 = EncryptedStringTable.LookupString(968);
                SettingKey24 = EncryptedStringTable.LookupString(972);
                SettingKey25 = EncryptedStringTable.LookupString(976);
                SettingKey26 = EncryptedStringTable.LookupString(980);
                // EditionKey through CompanyKey (indices 984 to 1028) are the twelve names that
                // LicenseData.EncryptSerialize writes before each value and that
                // TryDecryptAndParse compares against. They must be distinct, because the parser's
                // if-chain takes the first key equal to the text, so two equal keys would send
                // both values to one field. None may contain '|', the character the parser splits
                // on.
                EditionKey = EncryptedStringTable.LookupString(984);
                SeatsKey = EncryptedStringTable.LookupString(988);
                LevelKey = EncryptedStringTable.LookupString(992);
                QuotaKey = EncryptedStringTable.LookupString(996);
                FlagsKey = EncryptedStringTable.LookupString(1000);
                IssueDateKey = EncryptedStringTable.LookupString(1004);
                LastCheckKey = EncryptedStringTable.LookupString(1008);
                CustomerKey = EncryptedStringTable.LookupString(1012);
                ExpiryKey = EncryptedStringTable.LookupString(1016);
                ActiveKey = EncryptedStringTable.LookupString(1020);
                EmailKey = EncryptedStringTable.LookupString(1024);
                CompanyKey = EncryptedStringTable.LookupString(1028);
                SettingKey39 = EncryptedStringTable.LookupString(1032);
                SettingKey40 = EncryptedStringTable.LookupString(1036);
            }
            /// <summary>
            /// Declared in the same order the static constructor assigns them. Each stays null
            /// until that constructor has run.
            /// </summary>
            internal static string SettingKey01;
            internal static string SettingKey02;
            internal static string SettingKey03;
            internal static string SettingKey04;
            internal static string SettingKey05;
            internal static string SettingKey06;
            internal static string SettingKey07;
            internal static string SettingKey08;
            internal static string SettingKey09;
            internal static string SettingKey10;
            internal static string SettingKey11;
            internal static string SettingKey12;
            internal static string SettingKey13;
            internal static string ChannelKey;
            internal static string SettingKey15;
            internal static string SettingKey16;
            internal static string SettingKey17;
            internal static string SettingKey18;
            internal static string SettingKey19;
            internal static string SettingKey20;
            internal static string SettingKey21;
            internal static string SettingKey22;
            internal static string SettingKey23;
            internal static string SettingKey24;
            internal static string SettingKey25;
            internal static string SettingKey26;
            internal static string EditionKey;
            internal static string SeatsKey;
            internal static string LevelKey;
            internal static string QuotaKey;
            internal static string FlagsKey;
            internal static string IssueDateKey;
            internal static string LastCheckKey;
            internal static string CustomerKey;
            internal static string ExpiryKey;
            internal static string ActiveKey;
            internal static string EmailKey;
            internal static string CompanyKey;
            internal static string SettingKey39;
            internal static string SettingKey40;
        }
    }
}
