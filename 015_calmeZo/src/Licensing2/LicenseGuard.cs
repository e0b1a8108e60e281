/*
 * Supplies a LicenseProvider that the .NET licensing system calls through GetLicense, plus static
 * helpers that build paths, messages and hashes for it. GetLicense hands the real check to mw,
 * either at once or on a BackgroundWorker, and returns an empty-keyed LicenseHandle when the check
 * is already running or runs in the background. InitializeLicensing, the worker and its completion
 * handler all take the shared SyncRoot lock, so their mw and LicenseService.VerifyLicenseState
 * calls never overlap one another. Almost all state is static and set up by the static
 * constructor, while the four-word generator state used by NextRandom and SeedRandom belongs to
 * each instance.
 */
namespace Licensing2
{
    using Licensing;
    using App.Resources2;
    using f;
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.IO;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Timers;

    [DesignTimeVisible(false)]
    internal partial class LicenseGuard : LicenseProvider
    {
        /// <summary>
        /// If a check is already running, this returns an empty-keyed handle at once instead of
        /// starting a second one. Design-time contexts are checked synchronously. GetValidationCode
        /// returns 0, which never equals ValidationToken, so every other call, including one with a
        /// null context, is queued on a BackgroundWorker. That call returns an empty handle right
        /// away, and the real License ends up only in the worker's Result.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            // Set before the re-entrancy check, so it also happens on the early return below.
            LicenseService.IsSuspended = true;
            if (IsLicensing)
            {
                return new LicenseHandle(this, "");
            }
            // Set before any branch, so nested GetLicense calls made while mw runs take the early
            // return; only the synchronous path below clears it again.
            IsLicensing = true;
            bool flag = true;
            if ((context != null) && (context.UsageMode == LicenseUsageMode.Designtime))
            {
                flag = false;
            }
            if ((GetValidationCode() != ValidationToken) && flag)
            {
                BackgroundWorker worker = new BackgroundWorker();
                worker.DoWork += new DoWorkEventHandler(this.OnLicenseWork);
                worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.OnLicenseWorkCompleted);
                // RunWorkerAsync takes a single object, so the four arguments are boxed into one
                // array; OnLicenseWork unpacks them by the same positions.
                worker.RunWorkerAsync(new object[] { context, type, instance, allowExceptions });
                return new LicenseHandle(this, "");
            }
            // On this path mw runs on the caller's thread without SyncRoot, and VerifyLicenseState
            // is called only after IsLicensing has been cleared.
            License license = this.mw(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            IsLicensing = false;
            LicenseService.VerifyLicenseState();
            return license;
        }

        /// <summary>
        /// IsInitialized is set before the lock is taken, so a caller that finds it already set
        /// returns at once, without waiting for the first check to finish. The check and the state
        /// verification run under SyncRoot, the same lock the background worker uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void InitializeLicensing()
        {
            if (!IsInitialized)
            {
                IsInitialized = true;
                lock (SyncRoot)
                {
                    new LicenseGuard().mw(null, Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554468)), true, true, false, false, false, "", "", null, false, false, false);
                    LicenseService.VerifyLicenseState();
                }
            }
        }

        /// <summary>
        /// Fills the format string from resource 260. The license directory is its first argument.
        /// Its second is the assembly's simple name, followed by the resource 264 string and then
        /// the given suffix. FormatLicenseWarning differs only in using format 268.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string FormatLicenseError(string string_16)
        {
            string path = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedResourceDecryptor.GetString(260), path, Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Assembly.GetName().Name + EmbeddedResourceDecryptor.GetString(264) + string_16);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string FormatLicenseWarning(string string_16)
        {
            string path = GetLicenseDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedResourceDecryptor.GetString(268), path, Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Assembly.GetName().Name + EmbeddedResourceDecryptor.GetString(264) + string_16);
        }

        /// <summary>
        /// Same pattern as FormatLicenseError, but the directory comes from Path.GetTempPath, so
        /// the result does not depend on LicenseManager.CurrentContext.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetTempLicensePath(string string_16)
        {
            return string.Format(EmbeddedResourceDecryptor.GetString(260), Path.GetTempPath(), Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Assembly.GetName().Name + EmbeddedResourceDecryptor.GetString(264) + string_16);
        }

        /// <summary>
        /// Worker-thread side of GetLicense: unpacks the array in the order GetLicense packed it
        /// and stores mw's License as e.Result. The as casts turn wrong types in slots 0 and 1 into
        /// null, while a non-bool in slot 3 throws on unboxing.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnLicenseWork(object sender, DoWorkEventArgs e)
        {
            object[] argument = (object[]) e.Argument;
            LicenseContext context = argument[0] as LicenseContext;
            Type type = argument[1] as Type;
            object instance = argument[2];
            bool allowExceptions = (bool) argument[3];
            lock (SyncRoot)
            {
                e.Result = this.mw(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            }
        }

        /// <summary>
        /// RunWorkerCompleted fires whether mw returned or threw; this handler ignores e.Result and
        /// e.Error and only re-verifies state under SyncRoot.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnLicenseWorkCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            lock (SyncRoot)
            {
                LicenseService.VerifyLicenseState();
            }
        }

        /// <summary>
        /// Constant 0, compared against ValidationToken in GetLicense.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int GetValidationCode()
        {
            return 0;
        }

        /// <summary>
        /// Xorshift step over StateA to StateD: the oldest word is shifted and mixed into the
        /// newest, and the rest move down one place. The low 31 bits are kept, and 0x7fffffff is
        /// rejected, so results range from 0 to 2147483646. An instance that was never seeded has
        /// all four words zero and returns 0 on every call.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextRandom()
        {
            uint num = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            this.StateD ^= (this.StateD >> 0x13) ^ (num ^ (num >> 8));
            uint num2 = this.StateD & 0x7fffffff;
            if (num2 == 0x7fffffff)
            {
                // Redraw; the recursion stops at the first value below 0x7fffffff.
                return this.NextRandom();
            }
            return (int) num2;
        }
        /// <summary>
        /// Only StateA takes the seed, and B, C and D reset to fixed constants, so equal seeds
        /// always replay the same sequence. A negative seed is reinterpreted bit for bit; for
        /// example, -1 becomes 0xFFFFFFFF.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void SeedRandom(int int_5)
        {
            this.StateA = (uint)int_5;
            this.StateB = RandomSeedB;
            this.StateC = RandomSeedC;
            this.StateD = RandomSeedD;
        }
        /// <summary>
        /// Prefers the path that the context's type resolution service reports for the assembly.
        /// Otherwise it uses the assembly CodeBase with the resource 0x114 prefix removed. If
        /// CodeBase lacks that prefix, it uses the module's full path instead. Either way only the
        /// directory part is returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetLicenseDirectory(LicenseContext licenseContext_0)
        {
            string directoryName = null;
            if (licenseContext_0 != null)
            {
                // A context that does not offer the service yields null here, which sends the
                // method to the CodeBase fallback.
                ITypeResolutionService service = (ITypeResolutionService) licenseContext_0.GetService(Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777503)));
                if (service != null)
                {
                    directoryName = Path.GetDirectoryName(service.GetPathOfAssembly(Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Assembly.GetName()));
                }
            }
            if (directoryName != null)
            {
                return directoryName;
            }
            directoryName = Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Assembly.CodeBase;
            if (directoryName.StartsWith(EmbeddedResourceDecryptor.GetString(0x114)))
            {
                // Replace removes every occurrence of the prefix string, not only the leading one.
                directoryName = directoryName.Replace(EmbeddedResourceDecryptor.GetString(0x114), "");
            }
            else
            {
                directoryName = Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554460)).Module.FullyQualifiedName;
            }
            return Path.GetDirectoryName(directoryName);
        }

        /// <summary>
        /// Null or empty input returns an empty string without calling hd. Otherwise the text is
        /// encoded with Encoding.Default, so the result can vary with the machine's ANSI code page.
        /// The bytes from hd are then written as uppercase hex pairs by BitConverter.ToString, and
        /// every occurrence of the resource 272 string is removed.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComputeHexHash(string string_16)
        {
            if ((string_16 == null) || (string_16.Length == 0))
            {
                return string.Empty;
            }
            byte[] bytes = Encoding.Default.GetBytes(string_16);
            byte[] buffer2 = EmbeddedResourceDecryptor.hd(bytes);
            return BitConverter.ToString(buffer2).Replace(EmbeddedResourceDecryptor.GetString(272), "");
        }
        /// <summary>
        /// Creates the lock and list objects and sets most strings to empty before any member runs.
        /// CurrentSession and SessionToken start as null, and ExpiryTimer and LastValidation are
        /// not set here, so they keep their default values.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static LicenseGuard()
        {
            SyncRoot = new object();
            InitLock = new object();
            CachedValues = new SortedList();
            PendingValues = new SortedList();
            IsLicensing = false;
            IsInitialized = false;
            CachedBytes = new byte[0];
            // Placeholder key material.
            KeyMaterial = new byte[0x20];
            // Placeholder initialization vector.
            IvBytes = new byte[0x10];
            KeyPrefix = "";
            ProductVersion = "";
            LicenseData = new byte[0];
            HasLicenseData = false;
            LicenseKey = string.Empty;
            LicenseHolder = string.Empty;
            LicenseCompany = string.Empty;
            LicenseEdition = string.Empty;
            IsActivated = false;
            IsBlocked = false;
            StateLock = new object();
            IsCancelled = false;
            IsValid = false;
            TimerDueMs = -1;
            CurrentSession = null;
            SessionToken = null;
            LastLicense = "";
            CurrentKey = "";
            LicenseSource = "";
            IsTrialMode = false;
            TrialMessage = "";
            IsExpired = false;
            ExpiryMessage = "";
            IsOnline = false;
            ServerUrl = "";
            IsUpdated = false;
            UpdateMessage = "";
            IsRevoked = false;
            RevokeMessage = "";
            IsSuspended = false;
            SuspendMessage = "";
            IsTransferred = false;
            TransferMessage = "";
            IsUpgraded = false;
            UpgradeMessage = "";
            IsLocked = false;
        }
        /// <summary>
        /// Native Win32 entry points. The file functions below take and return handles as uint.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern bool EnableWindow(IntPtr IntPtr_0, bool bool_2);
        [DllImport("kernel32.dll", CharSet=CharSet.Auto, SetLastError=true)]
        internal static extern bool TerminateProcess(IntPtr IntPtr_0, int int_5);
        /// <summary>
        /// The caller supplies the buffer, and the length is passed by reference so the function
        /// can report the size it needs.
        /// </summary>
        [DllImport("iphlpapi.dll", CharSet=CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(IntPtr IntPtr_0, ref long pOutBufLen);
        [DllImport("kernel32.dll", CharSet=CharSet.Ansi, SetLastError=true)]
        internal static extern IntPtr GetCurrentProcess();
        /// <summary>
        /// Writes at most nSize characters into the caller's StringBuilder.
        /// </summary>
        [DllImport("kernel32.dll", SetLastError=true)]
        public static extern uint GetModuleFileName([In] IntPtr hModule, [Out] StringBuilder lpFilename, [In, MarshalAs(UnmanagedType.U4)] int nSize); 
        [DllImport("kernel32", SetLastError=true)]
        private static extern uint CreateFile(string string_16, uint uint_7, uint uint_8, IntPtr IntPtr_0, uint uint_9, uint uint_10, IntPtr IntPtr_1);
        [DllImport("kernel32", SetLastError=true)]
        private static extern uint GetFileSize(uint uint_7, IntPtr IntPtr_0);
        [DllImport("kernel32", SetLastError=true)]
        private static extern uint ReadFile(uint uint_7, byte[] byte_0, uint uint_8, ref uint uint_9, IntPtr IntPtr_0);
        /// <summary>
        /// Binds the same kernel32 CreateFile export as CreateFile above, but returns the handle as
        /// IntPtr and takes int flags.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint="CreateFile")]
        private static extern IntPtr CreateFileRaw(string lpFileName, uint dwDesiredAccess, int dwShareMode, IntPtr lpSecurityAttributes, int dwCreationDisposition, int dwFlagsAndAttributes, IntPtr hTemplateFile);
        [DllImport("kernel32.dll", SetLastError=true)]
        private static extern bool WriteFile(uint uint_7, byte[] byte_0, uint uint_8, ref uint uint_9, IntPtr IntPtr_0);
        [DllImport("kernel32.dll", SetLastError=true)]
        private static extern bool CloseHandle(uint uint_7);

        /// <summary>
        /// Compared with GetValidationCode in GetLicense to choose between the synchronous and
        /// background checks.
        /// </summary>
        private const int ValidationToken = 1718264361;
        private const double RandomScaleHigh = 4.656612873077393e-10;
        private const double RandomScaleLow = 2.3283064365386963e-10;
        private const uint RandomSeedB = 842502087u;
        private const uint RandomSeedC = 3579807591u;
        private const uint RandomSeedD = 273326509u;
        private const uint TopBitMask = 1073741824u;
        private const uint SignBitMask = 2147483648u;
        private const uint OneValue = 1u;
        private const uint TwoValue = 2u;
        private const uint OneFlag = 1u;
        private const uint TwoFlag = 2u;
        private const uint ThreeFlag = 3u;
        private const uint FourFlag = 4u;

        /// <summary>
        /// Lock shared by InitializeLicensing, OnLicenseWork and OnLicenseWorkCompleted.
        /// </summary>
        internal static object SyncRoot;
        internal static object InitLock;
        private static Timer ExpiryTimer;
        private static DateTime LastValidation;
        private static byte[] LicenseData;
        private static bool HasLicenseData;
        private static string LicenseKey;
        private static string LicenseHolder;
        private static string LicenseCompany;
        private static string LicenseEdition;
        private static bool IsActivated;
        private static bool IsBlocked;
        private static object StateLock;
        private static bool IsCancelled;
        internal static bool IsValid;
        internal static int TimerDueMs;
        internal static LicenseData3 CurrentSession;
        private static string SessionToken;
        internal static string LastLicense;
        internal static string CurrentKey;
        private static string LicenseSource;
        private static bool IsTrialMode;
        private static string TrialMessage;
        private static bool IsExpired;
        private static string ExpiryMessage;
        private static bool IsOnline;
        private static string ServerUrl;
        private static bool IsUpdated;
        private static string UpdateMessage;
        private static bool IsRevoked;
        private static string RevokeMessage;
        private static bool IsSuspended;
        private static string SuspendMessage;
        private static bool IsTransferred;
        private static string TransferMessage;
        private static bool IsUpgraded;
        private static string UpgradeMessage;
        private static bool IsLocked;
        private static SortedList CachedValues;
        private static SortedList PendingValues;
        /// <summary>
        /// Re-entrancy flag for GetLicense; while it is true, GetLicense returns an empty handle
        /// without checking.
        /// </summary>
        private static bool IsLicensing;
        private static bool IsInitialized;
        internal static byte[] CachedBytes;
        internal static byte[] KeyMaterial;
        internal static byte[] IvBytes;
        internal static string KeyPrefix;
        internal static string ProductVersion;
        /// <summary>
        /// Per-instance generator state for NextRandom, so each LicenseGuard produces its own
        /// sequence.
        /// </summary>
        private uint StateA;
        private uint StateB;
        private uint StateC;
        private uint StateD;
        private uint StateE;
    }
}
