/*
 * Provides licenses to the component licensing framework and runs the license check either on the
 * calling thread or on a BackgroundWorker. GetLicense is the entry point: design-time requests run
 * GetLicenseCore synchronously, while other requests start a worker and return a PendingLicense at
 * once. Both paths, and the one-time InitializeLicenses, hold SyncRoot while calling
 * GetLicenseCore. After GetLicenseCore they call LicenseGuard.InvokeFeatureMethods. Static helpers
 * build message text and paths from decrypted templates and produce a hex digest of a string.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Text;
using App.Crypto;
using Licensing;

namespace Licensing2
{
    [DesignTimeVisible(false)]
    internal partial class LicenseKeyProvider : System.ComponentModel.LicenseProvider
    {
        private const int ProbeExpectedValue = 1718264361;
        private const double RandomScale31 = 4.656612873077393e-10;
        private const double RandomScale32 = 2.3283064365386963e-10;
        private const uint Multiplier1 = 842502087u;
        private const uint Multiplier2 = 3579807591u;
        private const uint Increment = 273326509u;
        private const uint BitFlag30 = 1073741824u;
        private const uint BitFlag31 = 2147483648u;
        private const uint ModeDesignTime = 1u;
        private const uint ModeRuntime = 2u;
        private const uint StatusReady = 1u;
        private const uint StatusBusy = 2u;
        private const uint StatusDone = 3u;
        private const uint StatusFailed = 4u;

        /// <summary>
        /// GetLicenseCore calls made through this class run while holding this lock, and so does
        /// the InvokeFeatureMethods call that follows them in each path shown. Runs on worker
        /// threads therefore never overlap a synchronous run or initialization.
        /// </summary>
        internal static object SyncRoot = new object();
        internal static object CacheLock = new object();
        private static SortedList LicenseCache = new SortedList();
        private static SortedList KeyCache = new SortedList();
        /// <summary>
        /// Static re-entry flag shared by all instances; while it is set, GetLicense returns a
        /// PendingLicense instead of starting another check.
        /// </summary>
        private static bool IsChecking = false;
        private static bool IsInitialized = false;
        internal static byte[] EmptyKeyBytes = new byte[0];
        private uint SeedA;
        private uint SeedB;
        private uint SeedC;
        private uint SeedD;
        private uint SeedE;
        internal static byte[] EncryptionKey = new byte[32];
        internal static byte[] EncryptionIv = new byte[16];
        internal static string Prefix = "";
        internal static string ProductVersion = "";
        private static System.Timers.Timer RefreshTimer;
        private static DateTime LastRefresh;
        private static byte[] EmptyPayload = new byte[0];
        private static bool HasPayload = false;
        private static string LicenseKey = string.Empty;
        private static string LicenseOwner = string.Empty;
        private static string LicenseEmail = string.Empty;
        private static string CachedId = string.Empty;
        private static bool IsTrial = false;
        private static bool IsActivated = false;
        private static object StateLock = new object();
        private static bool IsValidated = false;
        internal static bool IsLicensed2 = false;
        internal static int ValidationState = -1;
        internal static LicenseState ActiveState = null;
        private static string MachineId = null;
        internal static string CachedHash = "";
        internal static string AlternateLicenseName = "";
        private static string LicenseHash = "";
        private static bool HasLicenseHash = false;
        private static string RegistryPath = "";
        private static bool HasRegistryPath = false;
        private static string ActivationUrl = "";
        private static bool HasActivationUrl = false;
        private static string SupportEmail = "";
        private static bool HasSupportEmail = false;
        private static string ExpiryText = "";
        private static bool HasExpiry = false;
        private static string UserName = "";
        private static bool HasUserName = false;
        private static string ServerAddress = "";
        private static bool IsOffline = false;
        private static string ProxyAddress = "";
        private static bool UseProxy = false;
        private static string ClientToken = "";
        private static bool IsRevoked = false;

        [DllImport("user32.dll", EntryPoint = "EnableWindow")]
        internal static extern bool EnableWindow(IntPtr hWnd, bool enable);

        [DllImport("kernel32.dll", EntryPoint = "GetModuleFileName", SetLastError = true)]
        public static extern uint GetModuleFileName([In] IntPtr module, [Out] StringBuilder fileName, [In] [MarshalAs(UnmanagedType.U4)] int size);

        [DllImport("kernel32.dll", EntryPoint = "TerminateProcess", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern bool TerminateProcess(IntPtr process, int exitCode);

        [DllImport("kernel32.dll", EntryPoint = "GetCurrentProcess", CharSet = CharSet.Ansi, SetLastError = true)]
        internal static extern IntPtr GetCurrentProcess();

        [DllImport("kernel32", EntryPoint = "GetFileSize", SetLastError = true)]
        private static extern uint GetFileSize(uint file, IntPtr fileSizeHigh);

        [DllImport("kernel32", EntryPoint = "ReadFile", SetLastError = true)]
        private static extern uint ReadFile(uint file, byte[] buffer, uint bytesToRead, ref uint bytesRead, IntPtr overlapped);

        /// <summary>
        /// This overload returns the handle as a uint, which matches the uint handle parameters of
        /// ReadFile, WriteFile, GetFileSize and CloseHandle below; the IntPtr overload that follows
        /// is a separate binding to the same export.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "CreateFile", SetLastError = true)]
        private static extern uint CreateFile(string fileName, uint desiredAccess, uint shareMode, IntPtr securityAttributes, uint creationDisposition, uint flagsAndAttributes, IntPtr templateFile);

        [DllImport("kernel32.dll", EntryPoint = "CreateFile")]
        private static extern IntPtr CreateFile(string fileName, uint desiredAccess, int shareMode, IntPtr securityAttributes, int creationDisposition, int flagsAndAttributes, IntPtr templateFile);

        [DllImport("kernel32.dll", EntryPoint = "WriteFile", SetLastError = true)]
        private static extern bool WriteFile(uint file, byte[] buffer, uint bytesToWrite, ref uint bytesWritten, IntPtr overlapped);

        [DllImport("kernel32.dll", EntryPoint = "CloseHandle", SetLastError = true)]
        private static extern bool CloseHandle(uint handle);

        [DllImport("iphlpapi.dll", EntryPoint = "GetAdaptersInfo", CharSet = CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(IntPtr adapterInfo, ref long bufferLength);

        /// <summary>
        /// Returns 0 as written, so the comparison in GetLicense with ProbeExpectedValue is unequal
        /// and the background branch is entered whenever the caller is not at design time.
        /// </summary>
        private static int GetProbeValue()
        {
            return 0;
        }

        /// <summary>
        /// Runs on the BackgroundWorker thread. It unpacks the four-element array built in
        /// GetLicense in the same order: context, type, instance, allowExceptions. The unboxing
        /// cast of the fourth element requires a bool there. The license becomes the worker's
        /// Result.
        /// </summary>
        private void OnLicenseWork(object sender, DoWorkEventArgs e)
        {
            object[] args = (object[])e.Argument;
            LicenseContext context = args[0] as LicenseContext;
            Type type = args[1] as Type;
            object instance = args[2];
            bool allowExceptions = (bool)args[3];
            lock (SyncRoot)
            {
                e.Result = GetLicenseCore(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            }
        }

        /// <summary>
        /// Runs after OnLicenseWork finishes and takes SyncRoot again, so feature methods are
        /// invoked only once the background check has released the lock.
        /// </summary>
        private void OnLicenseWorkCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            lock (SyncRoot)
            {
                LicenseGuard.InvokeFeatureMethods();
            }
        }

        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            // Set before the re-entry test, so every call, including one that only returns a
            // PendingLicense, leaves this flag true.
            LicenseGuard.isExpired = true;
            if (IsChecking)
            {
                return new PendingLicense(this, "");
            }
            IsChecking = true;

            // Design-time requests are forced onto the calling thread. For example, a designer
            // context with UsageMode Designtime skips the worker and gets the license from
            // GetLicenseCore directly.
            bool runInBackground = true;
            if (context != null && context.UsageMode == LicenseUsageMode.Designtime)
            {
                runInBackground = false;
            }

            if (GetProbeValue() != ProbeExpectedValue)
            {
                if (runInBackground)
                {
                    // The worker's handlers are instance methods, so the background check runs on
                    // this provider object. The caller receives a PendingLicense immediately
                    // instead of the real license.
                    BackgroundWorker worker = new BackgroundWorker();
                    worker.DoWork += new DoWorkEventHandler(OnLicenseWork);
                    worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(OnLicenseWorkCompleted);
                    object[] args = new object[4];
                    args[0] = context;
                    args[1] = type;
                    args[2] = instance;
                    args[3] = allowExceptions;
                    worker.RunWorkerAsync(args);
                    return new PendingLicense(this, "");
                }
            }

            // Synchronous path: the re-entry flag is cleared only after GetLicenseCore returns,
            // and the feature methods then run outside SyncRoot.
            License license = GetLicenseCore(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            IsChecking = false;
            LicenseGuard.InvokeFeatureMethods();
            return license;
        }

        /// <summary>
        /// Performs a single license check per process. IsInitialized is set before the lock is
        /// taken, so a later call returns without doing anything even while the first call is still
        /// running. The check uses a null context and passes the boxed value true as the instance,
        /// with allowExceptions also true.
        /// </summary>
        internal static void InitializeLicenses()
        {
            if (!IsInitialized)
            {
                IsInitialized = true;
                lock (SyncRoot)
                {
                    new LicenseKeyProvider().GetLicenseCore(null, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554512)), true, true, false, false, false, "", "", null, false, false, false);
                    LicenseGuard.InvokeFeatureMethods();
                }
            }
        }

        /// <summary>
        /// Fills a decrypted two-slot template. Slot {0} gets the license directory for the current
        /// LicenseManager context. Slot {1} gets the resolved assembly's simple name, followed by a
        /// decrypted suffix and then fileName.
        /// </summary>
        internal static string FormatLicenseMessage(string fileName)
        {
            string directory = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedPayloadDecryptor.DecryptString(64), directory, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554504)).Assembly.GetName().Name + EmbeddedPayloadDecryptor.DecryptString(68) + fileName);
        }

        /// <summary>
        /// Same argument layout as FormatLicenseMessage, but the text comes from a different
        /// decrypted template, so the two methods differ only in wording.
        /// </summary>
        internal static string FormatLicenseError(string fileName)
        {
            string directory = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedPayloadDecryptor.DecryptString(72), directory, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554504)).Assembly.GetName().Name + EmbeddedPayloadDecryptor.DecryptString(68) + fileName);
        }

        /// <summary>
        /// Uses the same template and name-plus-suffix argument as FormatLicenseMessage, but puts
        /// the user's temp directory from Path.GetTempPath in slot {0} in place of the license
        /// directory.
        /// </summary>
        internal static string BuildTempFilePath(string fileName)
        {
            return string.Format(EmbeddedPayloadDecryptor.DecryptString(64), System.IO.Path.GetTempPath(), Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554504)).Assembly.GetName().Name + EmbeddedPayloadDecryptor.DecryptString(68) + fileName);
        }

        /// <summary>
        /// Null or empty input yields string.Empty without hashing. Other text is converted to
        /// bytes with the system default code page, so the same string can give a different digest
        /// on machines with different code pages.
        /// </summary>
        internal static string ComputeHexDigest(string text)
        {
            if (text == null || text.Length == 0)
            {
                return string.Empty;
            }
            byte[] bytes = Encoding.Default.GetBytes(text);
            byte[] digest = EmbeddedPayloadDecryptor.ComputeHash(bytes);
            // BitConverter.ToString writes each byte as two uppercase hex digits joined by dashes,
            // for example {0x0A, 0xFF} becomes "0A-FF". Replace then removes every occurrence of
            // the decrypted separator string.
            return BitConverter.ToString(digest).Replace(EmbeddedPayloadDecryptor.DecryptString(76), "");
        }
    }
}
