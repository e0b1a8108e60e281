/*
 * Supplies component licenses through the ComponentModel LicenseProvider mechanism, running a
 * validation routine either inline or on a BackgroundWorker and handing back a PendingLicense
 * while background work is outstanding. GetLicense is the entry point: it disables the guard,
 * blocks reentry with isLicensing, and either queues OnBackgroundDoWork and
 * OnBackgroundWorkCompleted or calls ValidateLicense directly, then runs
 * LicenseGuard.VerifyIntegrity. EnsureInitialized performs the same validation at most once, gated
 * by isInitialized and serialized on SyncRoot. Static helpers build messages from looked-up format
 * strings, find the assembly's directory and hex-encode a hash, and the class declares Win32
 * imports for files, windows, processes and network adapters.
 */
namespace App.Licensing {
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.IO;
    using System.Text;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using App.Security;
    using LicenseGuard = global::Licensing.LicenseGuard;
    [DesignTimeVisible(false)]
    internal partial class HardwareLicenseProvider : LicenseProvider {
        /// <summary>
        /// Compared with ReadProbeValue in GetLicense; on a match the background path is skipped
        /// and validation runs inline.
        /// </summary>
        private const int expectedProbeValue = 1718264361;
        private const double scaleLow = 4.656612873077393E-10;
        private const double scaleHigh = 2.3283064365386963E-10;
        private const uint seedAlpha = 842502087;
        private const uint seedBeta = 3579807591;
        private const uint seedGamma = 273326509;
        private const uint flagBit30 = 1073741824;
        private const uint flagBit31 = 2147483648;
        private const uint stepOne = 1;
        private const uint stepTwo = 2;
        private const uint stateReady = 1;
        private const uint stateBusy = 2;
        private const uint stateDone = 3;
        private const uint stateFailed = 4;
        /// <summary>
        /// Serializes ValidateLicense calls from the background worker and EnsureInitialized, and
        /// the integrity checks in the completion handler.
        /// </summary>
        internal static object SyncRoot;
        internal static object StateLock;
        private static SortedList cachedLicenses;
        private static SortedList pendingLicenses;
        /// <summary>
        /// Set by GetLicense before validation starts; while it is true, further GetLicense calls
        /// return an empty PendingLicense at once instead of starting another validation.
        /// </summary>
        private static bool isLicensing;
        private static bool isInitialized;
        internal static byte[] resultBuffer;
        private uint counterA;
        private uint counterB;
        private uint counterC;
        private uint counterD;
        private uint counterE;
        internal static byte[] Payload;
        internal static byte[] Key;
        internal static string KeyPrefix;
        internal static string ProductVersion;
        private static System.Timers.Timer refreshTimer;
        private static DateTime lastRefresh;
        private static byte[] cachedSignature;
        private static bool hasSignature;
        private static string licenseKey;
        private static string licenseOwner;
        private static string licenseEmail;
        private static string cachedKey;
        private static bool isTrial;
        private static bool isActivated;
        private static object pollLock;
        private static bool isVerified;
        internal static bool ValidationEnabled;
        internal static int StatusCode;
        internal static LicenseData CurrentRecord;
        private static string machineId;
        internal static string LicenseKey;
        internal static string ActivationUrl;
        private static string cachedBiosSerial;
        private static bool biosQueried;
        private static string cachedBoardId;
        private static bool boardQueried;
        private static string cachedUuid;
        private static bool isHostReachable;
        private static string cachedMacAddress;
        private static bool hasUser;
        private static string macAddressCache;
        private static bool hasTempPath;
        private static string configPath;
        private static bool diskSerialLoaded;
        private static string adapterSerialCache;
        private static bool adapterSerialLoaded;
        private static string adapterMacSerialCache;
        private static bool adapterMacSerialLoaded;
        private static string deviceIdCache;
        private static bool deviceIdLoaded;
        [MethodImpl(MethodImplOptions.NoInlining)]
        static HardwareLicenseProvider() {
            SyncRoot = new object();
            StateLock = new object();
            cachedLicenses = new SortedList();
            pendingLicenses = new SortedList();
            isLicensing = false;
            isInitialized = false;
            resultBuffer = new byte[0];
            Payload = new byte[32];
            Key = new byte[16];
            KeyPrefix = "";
            ProductVersion = "";
            cachedSignature = new byte[0];
            hasSignature = false;
            licenseKey = string.Empty;
            licenseOwner = string.Empty;
            licenseEmail = string.Empty;
            cachedKey = string.Empty;
            isTrial = false;
            isActivated = false;
            pollLock = new object();
            isVerified = false;
            ValidationEnabled = false;
            StatusCode = -1;
            CurrentRecord = null;
            machineId = null;
            LicenseKey = "";
            ActivationUrl = "";
            cachedBiosSerial = "";
            biosQueried = false;
            cachedBoardId = "";
            boardQueried = false;
            cachedUuid = "";
            isHostReachable = false;
            cachedMacAddress = "";
            hasUser = false;
            macAddressCache = "";
            hasTempPath = false;
            configPath = "";
            diskSerialLoaded = false;
            adapterSerialCache = "";
            adapterSerialLoaded = false;
            adapterMacSerialCache = "";
            adapterMacSerialLoaded = false;
            deviceIdCache = "";
            deviceIdLoaded = false;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int ReadProbeValue() { return 0; }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnBackgroundDoWork(Object sender, DoWorkEventArgs args) {
            // GetLicense builds this array with exactly four slots in this order: context, type,
            // instance, then allowExceptions boxed as a bool; changing one side alone breaks these
            // casts, and the unboxing cast throws if slot 3 holds anything but a bool.
            object[] arguments = (object[])args.Argument;
            LicenseContext context = arguments[0] as LicenseContext;
            Type type = arguments[1] as Type;
            object instance = arguments[2];
            bool allowExceptions = (bool)arguments[3];
            // Holding SyncRoot keeps this validation from overlapping one started by
            // EnsureInitialized or an integrity check in the completion handler.
            lock (SyncRoot) {
                args.Result = ValidateLicense(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnBackgroundWorkCompleted(Object sender, RunWorkerCompletedEventArgs args) {
            lock (SyncRoot) {
                // Runs on the worker's completion event after DoWork has finished, again under
                // SyncRoot so the check does not interleave with another validation.
                LicenseGuard.VerifyIntegrity();
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public override License GetLicense(LicenseContext context, Type type, Object instance, bool allowExceptions) {
            // Set before the reentry test, so it is set even for calls that return a
            // PendingLicense straight away.
            LicenseGuard.IsDisabled = true;
            // Reentry guard: a nested or concurrent request made while a validation is running
            // gets a placeholder license rather than a second run.
            if (isLicensing) {
                return new PendingLicense(this, "");
            }
            isLicensing = true;
            bool runInBackground = true;
            // In the designer, validation is never pushed to a background worker, so the caller
            // gets a real result synchronously.
            if (context != null && context.UsageMode == LicenseUsageMode.Designtime) {
                runInBackground = false;
            }
            // The background path is taken only when the probe does not match and the context is
            // not design time; otherwise control falls through to the inline call below.
            if (ReadProbeValue() != expectedProbeValue) {
                if (runInBackground) {
                    BackgroundWorker worker = new BackgroundWorker();
                    worker.DoWork += new DoWorkEventHandler(OnBackgroundDoWork);
                    worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(OnBackgroundWorkCompleted);
                    // Packed in the order OnBackgroundDoWork unpacks it.
                    object[] arguments = new object[4];
                    arguments[0] = context;
                    arguments[1] = type;
                    arguments[2] = instance;
                    arguments[3] = allowExceptions;
                    worker.RunWorkerAsync(arguments);
                    // The caller receives this placeholder immediately; the real ValidateLicense
                    // result only lands in the worker's DoWork result.
                    return new PendingLicense(this, "");
                }
            }
            // Inline path: validate, clear the reentry flag, then check integrity before returning
            // the license.
            License license = ValidateLicense(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            isLicensing = false;
            LicenseGuard.VerifyIntegrity();
            return license;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void EnsureInitialized() {
            // The flag is tested and set before taking SyncRoot, so a second caller returns at
            // once even while the first is still validating, and the flag stays set whatever the
            // validation does.
            if (!isInitialized) {
                isInitialized = true;
                lock (SyncRoot) {
                    // Validates with no license context and a fixed resolved type, passing a boxed
                    // true as the instance and true for allowExceptions; the returned license is
                    // discarded.
                    new HardwareLicenseProvider().ValidateLicense(null, Type.GetTypeFromHandle(global::f.TypeHandleResolver.ResolveTypeHandle(33554483)), true, true, false, false, false, "", "", null, false, false, false);
                    LicenseGuard.VerifyIntegrity();
                }
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildLicenseErrorMessage(string fileName) {
            // Both message builders format with the assembly's license directory and a name made
            // of the assembly's simple name, looked-up entry 432 and fileName; only the format
            // string differs (entry 428 here, 436 for the warning).
            string directory = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(PayloadDecryptor.LookupString(428), directory, typeof(HardwareLicenseProvider).Assembly.GetName().Name + PayloadDecryptor.LookupString(432) + fileName);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildLicenseWarningMessage(string fileName) {
            string directory = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(PayloadDecryptor.LookupString(436), directory, typeof(HardwareLicenseProvider).Assembly.GetName().Name + PayloadDecryptor.LookupString(432) + fileName);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildTempFileMessage(string fileName) {
            // Same format and name as BuildLicenseErrorMessage, but the directory is the user's
            // temp path, so no LicenseContext is consulted.
            return string.Format(PayloadDecryptor.LookupString(428), Path.GetTempPath(), typeof(HardwareLicenseProvider).Assembly.GetName().Name + PayloadDecryptor.LookupString(432) + fileName);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string EncodeHexHash(string text) {
            // Null and empty input both map to an empty string without hashing.
            if (text == null || text.Length == 0) {
                return string.Empty;
            }
            // Encoding.Default depends on the runtime and system settings, so the same text can
            // hash differently on machines with different default encodings.
            byte[] bytes = Encoding.Default.GetBytes(text);
            byte[] hash = PayloadDecryptor.ComputeHash(bytes);
            // BitConverter.ToString renders bytes as uppercase hex pairs joined by hyphens, for
            // example {0x0A, 0xFF} gives "0A-FF"; every occurrence of lookup entry 440 is then
            // removed from that text.
            return BitConverter.ToString(hash).Replace(PayloadDecryptor.LookupString(440), "");
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetLicenseDirectory(LicenseContext context) {
            string directory = null;
            // A design-time context can expose ITypeResolutionService, which reports where the
            // designer loaded this assembly from; that location wins over the runtime's own.
            if (context != null) {
                ITypeResolutionService resolver = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
                if (resolver != null) {
                    // If GetPathOfAssembly returns null, Path.GetDirectoryName also returns null
                    // and control falls through to the CodeBase logic.
                    directory = Path.GetDirectoryName(resolver.GetPathOfAssembly(typeof(HardwareLicenseProvider).Assembly.GetName()));
                }
            }
            if (directory != null) {
                return directory;
            }
            directory = typeof(HardwareLicenseProvider).Assembly.CodeBase;
            // When CodeBase begins with lookup entry 444, every occurrence of that entry is
            // removed to leave a file path; otherwise the loaded module's full path is used
            // instead.
            if (directory.StartsWith(PayloadDecryptor.LookupString(444))) {
                directory = directory.Replace(PayloadDecryptor.LookupString(444), "");
            } else {
                directory = typeof(HardwareLicenseProvider).Module.FullyQualifiedName;
            }
            // Both branches end with a file path, so only its directory part is returned.
            return Path.GetDirectoryName(directory);
        }
        /// <summary>
        /// Imports marked SetLastError = true let callers read the failure code with
        /// Marshal.GetLastWin32Error right after a failed call; EnableWindow does not record it.
        /// </summary>
        [DllImport("user32.dll", EntryPoint = "EnableWindow")]
        internal static extern bool EnableWindow(IntPtr p0, bool p1);
        [DllImport("kernel32.dll", EntryPoint = "GetModuleFileName", SetLastError = true)]
        public static extern uint GetModuleFileName([In] IntPtr p0, [Out] StringBuilder p1, [In][MarshalAs(UnmanagedType.U4)] int p2);
        [DllImport("kernel32.dll", EntryPoint = "TerminateProcess", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern bool TerminateProcess(IntPtr p0, int p1);
        [DllImport("kernel32.dll", EntryPoint = "GetCurrentProcess", CharSet = CharSet.Ansi, SetLastError = true)]
        internal static extern IntPtr GetCurrentProcess();
        [DllImport("kernel32", EntryPoint = "GetFileSize", SetLastError = true)]
        private static extern uint GetFileSize(uint p0, IntPtr p1);
        [DllImport("kernel32", EntryPoint = "ReadFile", SetLastError = true)]
        private static extern uint ReadFile(uint p0, byte[] p1, uint p2, ref uint p3, IntPtr p4);
        /// <summary>
        /// Two CreateFile overloads: this one returns the handle as uint and records the last
        /// error, while the IntPtr one below does not set SetLastError.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "CreateFile", SetLastError = true)]
        private static extern uint CreateFile(string p0, uint p1, uint p2, IntPtr p3, uint p4, uint p5, IntPtr p6);
        [DllImport("kernel32.dll", EntryPoint = "CreateFile")]
        private static extern IntPtr CreateFile(string p0, uint p1, int p2, IntPtr p3, int p4, int p5, IntPtr p6);
        [DllImport("kernel32.dll", EntryPoint = "WriteFile", SetLastError = true)]
        private static extern bool WriteFile(uint p0, byte[] p1, uint p2, ref uint p3, IntPtr p4);
        [DllImport("kernel32.dll", EntryPoint = "CloseHandle", SetLastError = true)]
        private static extern bool CloseHandle(uint p0);
        [DllImport("iphlpapi.dll", EntryPoint = "GetAdaptersInfo", CharSet = CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(IntPtr p0, ref long p1);
    }
}
