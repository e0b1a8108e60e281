/*
 * Implements a System.ComponentModel license provider that runs one validation routine, either
 * inline or on a BackgroundWorker, and signals the end of each run through ActivationStore.
 * GetLicense marks a request, blocks re-entry with IsValidating, and hands back a PendingLicense
 * placeholder while background work is running. OnDoWork and OnWorkCompleted then run the
 * validation and the completion step under SyncLock. EnsureInitialized runs the same validation at
 * most once per process, with no caller context. The static constructor sets the shared key,
 * session and machine-identity fields to empty defaults, and small helpers build message text,
 * temp paths and a hex hash from string-table lookups.
 */
using App.Licensing.Checks;
using Metadata;
using Resources;
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Threading;
using System.Timers;

namespace Licensing
{
    [DesignTimeVisible(false)]
    internal partial class CustomLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Win32 entry points for enabling windows, reading the module path, ending the process,
        /// raw file I/O and reading network adapter information.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern bool EnableWindow(IntPtr hWnd, [MarshalAs(UnmanagedType.Bool)] bool vt);

        [DllImport("kernel32.dll", SetLastError = true)]
        public static extern uint GetModuleFileName([In] IntPtr hModule, [Out] System.Text.StringBuilder lpFilename, [In][MarshalAs(UnmanagedType.U4)] int nSize);

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern bool TerminateProcess(IntPtr hProcess, int uExitCode);

        [DllImport("kernel32.dll", CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        internal static extern IntPtr GetCurrentProcess();

        [DllImport("kernel32", SetLastError = true)]
        private static extern uint GetFileSize(uint hFile, IntPtr lpFileSizeHigh);

        [DllImport("kernel32", SetLastError = true)]
        private static extern uint ReadFile(uint hFile, byte[] lpBuffer, uint nNumberOfBytesToRead, ref uint lpNumberOfBytesRead, IntPtr lpOverlapped);

        [DllImport("kernel32", SetLastError = true)]
        private static extern uint CreateFile(string lpFileName, uint dwDesiredAccess, uint dwShareMode, IntPtr lpSecurityAttributes, uint dwCreationDisposition, uint dwFlagsAndAttributes, IntPtr hTemplateFile);

        /// <summary>
        /// A second binding of CreateFile under another name, which returns the handle as IntPtr
        /// where the binding above returns uint.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateFile", CallingConvention = CallingConvention.StdCall)]
        private static extern IntPtr OpenFileHandle(string lpFileName, uint dwDesiredAccess, int dwShareMode, IntPtr lpSecurityAttributes, int dwCreationDisposition, int dwFlagsAndAttributes, IntPtr hTemplateFile);

        [DllImport("kernel32.dll", SetLastError = true)]
        private static extern bool WriteFile(uint hFile, byte[] lpBuffer, uint nNumberOfBytesToWrite, ref uint lpNumberOfBytesWritten, IntPtr lpOverlapped);

        [DllImport("kernel32.dll", SetLastError = true)]
        private static extern bool CloseHandle(uint hObject);

        [DllImport("iphlpapi.dll", CharSet = CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(IntPtr pAdapterInfo, ref long pBufOutLen);

        /// <summary>
        /// GetLicense compares this with ProbeValue(); because ProbeValue returns 0, the two
        /// differ, so every runtime (non-design-time) request takes the background-worker path.
        /// </summary>
        private const int LicenseCheckToken = 1718264361;

        private const double InvTwoPow31 = 4.656612873077393E-10;

        private const double InvTwoPow32 = 2.3283064365386963E-10;

        private const uint HashSeedA = 842502087u;

        private const uint HashSeedB = 3579807591u;

        private const uint HashSeedC = 273326509u;

        private const uint BitThirty = 1073741824u;

        private const uint SignBit = 2147483648u;

        private const uint FlagOne = 1u;

        private const uint FlagTwo = 2u;

        private const uint StateOne = 1u;

        private const uint StateTwo = 2u;

        private const uint StateThree = 3u;

        private const uint StateFour = 4u;

        /// <summary>
        /// Serializes OnDoWork, OnWorkCompleted and EnsureInitialized so that no two validations or
        /// completions overlap.
        /// </summary>
        internal static object SyncLock = new object();

        internal static object StateLock = new object();

        private static System.Collections.SortedList CacheByKey = new System.Collections.SortedList();

        private static System.Collections.SortedList CacheByName = new System.Collections.SortedList();

        /// <summary>
        /// Re-entry guard set on entry to GetLicense; here it is cleared only at the end of the
        /// synchronous path.
        /// </summary>
        private static bool IsValidating;

        /// <summary>
        /// Set before SyncLock is taken, so a second caller returns at once even while the first
        /// run is still inside the lock, and it is never reset here, even after a failed run.
        /// </summary>
        private static bool IsInitialized;

        internal static byte[] EmptyBuffer = new byte[0];

        private uint ReadCursor;

        private uint WriteCursor;

        private uint BlockIndex;

        private uint ChunkSize;

        private uint ByteCount;

        /// <summary>
        /// Sized to 32 and 16 bytes by the static constructor.
        /// </summary>
        internal static byte[] EncryptionKey;

        internal static byte[] EncryptionIv;

        internal static string KeyPrefix;

        internal static string LicenseKey;

        private static System.Timers.Timer RefreshTimer;

        private static System.DateTime LastRefresh;

        private static byte[] CachedPayload;

        private static bool IsCached;

        private static string ServerUrl;

        private static string ClientId;

        private static string UserName;

        private static string AccessToken;

        private static bool IsOnline;

        private static bool IsRevoked;

        private static object PendingLock;

        private static bool IsCompleted;

        internal static bool IsLicensed;

        /// <summary>
        /// Starts at -1 in the static constructor, before any validation has run.
        /// </summary>
        internal static int LicenseState;

        internal static CustomLicenseProvider.LicenseSettings CurrentSession;

        private static string MachineId;

        internal static string DefaultSuffix;

        internal static string AlternateSuffix;

        private static string ContactEmail;

        private static bool IsTrusted;

        private static string CompanyName;

        private static bool HasCompanyName;

        private static string ProductName;

        private static bool HasProductName;

        private static string Version;

        private static bool HasVersion;

        private static string HardwareIdCache;

        private static bool HardwareIdLoaded;

        private static string BoardSerialCache;

        private static bool BoardSerialLoaded;

        private static string ActivationCode;

        private static bool AdapterMacLoaded;

        private static string AdapterNameCache;

        private static bool AdapterNameLoaded;

        private static string DiskNameCache;

        private static bool DiskNameLoaded;

        [MethodImpl(MethodImplOptions.NoInlining)]
        static CustomLicenseProvider()
        {
            // Puts every shared field into a known empty, false or null state before any member of
            // the class runs.
            EncryptionKey = new byte[32];
            EncryptionIv = new byte[16];
            KeyPrefix = "";
            LicenseKey = "";
            CachedPayload = new byte[0];
            IsCached = false;
            ServerUrl = string.Empty;
            ClientId = string.Empty;
            UserName = string.Empty;
            AccessToken = string.Empty;
            IsOnline = false;
            IsRevoked = false;
            PendingLock = new object();
            IsCompleted = false;
            IsLicensed = false;
            LicenseState = -1;
            CurrentSession = null;
            MachineId = null;
            DefaultSuffix = "";
            AlternateSuffix = "";
            ContactEmail = "";
            IsTrusted = false;
            CompanyName = "";
            HasCompanyName = false;
            ProductName = "";
            HasProductName = false;
            Version = "";
            HasVersion = false;
            HardwareIdCache = "";
            HardwareIdLoaded = false;
            BoardSerialCache = "";
            BoardSerialLoaded = false;
            ActivationCode = "";
            AdapterMacLoaded = false;
            AdapterNameCache = "";
            AdapterNameLoaded = false;
            DiskNameCache = "";
            DiskNameLoaded = false;
        }

        /// <summary>
        /// Stands in the comparison with LicenseCheckToken in GetLicense; with its result of 0,
        /// that comparison picks the path.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int ProbeValue()
        {
            return 0;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnDoWork(object a, System.ComponentModel.DoWorkEventArgs b)
        {
            // Unpacks the array GetLicense packs, in the order context, type, instance,
            // allowExceptions; the unboxing cast on element 3 throws if that slot is not a bool.
            object[] array = (object[])b.Argument;
            System.ComponentModel.LicenseContext licenseContext = array[0] as System.ComponentModel.LicenseContext;
            Type licensed = array[1] as Type;
            object instance = array[2];
            bool allowExceptions = (bool)array[3];
            bool lockTaken = false;
            object obj = null;
            try
            {
                // The ref lockTaken overload records whether the lock was actually acquired, so
                // the finally block releases it only in that case.
                Monitor.Enter(obj = SyncLock, ref lockTaken);
                // Uses the same fixed trailing arguments as the synchronous call in GetLicense, so
                // both paths validate identically; the returned license becomes the worker's
                // Result.
                b.Result = ValidateLicense(licenseContext, licensed, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnWorkCompleted(object a, System.ComponentModel.RunWorkerCompletedEventArgs b)
        {
            bool lockTaken = false;
            object obj = null;
            try
            {
                Monitor.Enter(obj = SyncLock, ref lockTaken);
                ActivationStore.Complete();
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public override System.ComponentModel.License GetLicense(System.ComponentModel.LicenseContext a, Type b, object c, bool e)
        {
            // Recorded before any early return, so even re-entrant calls count as a request.
            ActivationStore.IsRequested = true;
            // A nested or repeated call while a validation is in progress gets a placeholder
            // instead of starting a second run.
            if (IsValidating)
            {
                return new PendingLicense(this, "");
            }
            IsValidating = true;
            bool bl = true;
            // A null context counts as runtime; only an explicit design-time context turns off the
            // background path.
            if (a != null && a.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime)
            {
                bl = false;
            }
            // For a runtime context, 0 differs from the token and bl is true, so work goes to the
            // worker; for design time, bl is false and validation runs inline below.
            if (ProbeValue() != LicenseCheckToken && bl)
            {
                System.ComponentModel.BackgroundWorker val = new System.ComponentModel.BackgroundWorker();
                val.DoWork += new System.ComponentModel.DoWorkEventHandler(OnDoWork);
                val.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(OnWorkCompleted);
                // Packs the arguments positionally; the order must match the indexes OnDoWork
                // reads.
                val.RunWorkerAsync(new object[4] { a, b, c, e });
                // Returns before the worker finishes, so the caller never sees the real license
                // from this path.
                return new PendingLicense(this, "");
            }
            // This inline path does not take SyncLock, unlike the worker and EnsureInitialized
            // paths.
            System.ComponentModel.License result = ValidateLicense(a, b, c, e, false, false, false, "", "", null, false, false, false);
            IsValidating = false;
            ActivationStore.Complete();
            return result;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void EnsureInitialized()
        {
            if (IsInitialized)
            {
                return;
            }
            IsInitialized = true;
            bool lockTaken = false;
            object obj = null;
            try
            {
                Monitor.Enter(obj = SyncLock, ref lockTaken);
                // Validates with no context, a type found through MetadataResolver from a fixed
                // handle, true as the instance and exceptions allowed.
                new CustomLicenseProvider().ValidateLicense(null, Type.GetTypeFromHandle(MetadataResolver.GetTypeHandle(33554520)), true, true, false, false, false, "", "", null, false, false, false);
                ActivationStore.Complete();
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(obj);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string FormatLicenseError(string st)
        {
            // Both this method and FormatLicenseWarning put the storage prefix for the current
            // license context into slot 0, and assembly name + separator + st into slot 1.
            string prefix = GetStoragePrefix(System.ComponentModel.LicenseManager.CurrentContext);
            return string.Format(EncryptedStringTable.LookupString(620), prefix, typeof(CustomLicenseProvider).Assembly.GetName().Name + EncryptedStringTable.LookupString(128) + st);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string FormatLicenseWarning(string st)
        {
            string prefix = GetStoragePrefix(System.ComponentModel.LicenseManager.CurrentContext);
            // Same layout as FormatLicenseError, but with format entry 624 in place of 620.
            return string.Format(EncryptedStringTable.LookupString(624), prefix, typeof(CustomLicenseProvider).Assembly.GetName().Name + EncryptedStringTable.LookupString(128) + st);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string FormatTempPath(string st)
        {
            // Uses the same format entry as FormatLicenseError but puts the user's temp directory
            // where the storage prefix would go.
            return string.Format(EncryptedStringTable.LookupString(620), Path.GetTempPath(), typeof(CustomLicenseProvider).Assembly.GetName().Name + EncryptedStringTable.LookupString(128) + st);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string HashToHex(string sn)
        {
            // Null or empty input gives an empty string without hashing.
            if (sn == null || sn.Length == 0)
            {
                return string.Empty;
            }
            // Encoding.Default is the system ANSI code page, so on some systems the same non-ASCII
            // text can hash differently.
            byte[] bytes = System.Text.Encoding.Default.GetBytes(sn);
            byte[] collection = EncryptedStringTable.ComputeHash(bytes);
            // BitConverter.ToString writes bytes as separated pairs, e.g. {0x0A, 0xFF} becomes
            // "0A-FF"; the looked-up entry is then removed from that text.
            return BitConverter.ToString(collection).Replace(EncryptedStringTable.LookupString(36), "");
        }
    }
}
