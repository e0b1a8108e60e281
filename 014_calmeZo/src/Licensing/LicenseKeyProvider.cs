/*
 * Supplies component licenses through the .NET LicenseProvider mechanism and holds shared static
 * state for that work. GetLicense and InitializeLicensing both lead to ValidateLicense. At run
 * time GetLicense hands that call to a BackgroundWorker and returns a placeholder handle at once.
 * At design time, or on the fallback path, it validates synchronously. SyncRoot serializes each
 * validation and each LicenseSession.EndSession call. A small xorshift generator, seeded per
 * instance, and helpers that build license file paths and hex hashes complete the class.
 */
using Ser = System.Collections.SortedList;
using Stos = System.Text.StringBuilder;
using Dp = System.Runtime.InteropServices.DllImportAttribute;
using Str = System.Runtime.CompilerServices.MethodImplAttribute;
using Mio = System.Runtime.CompilerServices.MethodImplOptions;
using Ip = System.Runtime.InteropServices;
namespace Licensing
{
    [System.ComponentModel.DesignTimeVisible(false)]
    internal partial class LicenseKeyProvider:System.ComponentModel.LicenseProvider
    {
        private const int seedMagic = 1718264361;
        /// <summary>
        /// Arithmetically, scaleUnit is 2^-31 and scaleHalfUnit is 2^-32.
        /// </summary>
        private const double scaleUnit = 4.656612873077393E-10, scaleHalfUnit = 2.3283064365386963E-10;
        /// <summary>
        /// The generator uses xorSeedB, xorSeedC and xorSeedD for three of its four state words.
        /// The state therefore stays non-zero even when SeedRandom receives 0.
        /// </summary>
        private const uint xorSeedB = 842502087u, xorSeedC = 3579807591u, xorSeedD = 273326509u, bitMaskHigh = 1073741824u, signBitMask = 2147483648u,
            flagOne = 1u, flagTwo = 2u, modeOne = 1u, modeTwo = 2u,
            modeThree = 3u, modeFour = 4u;
        /// <summary>
        /// SyncRoot is the monitor that RunLicenseWork, OnWorkCompleted and InitializeLicensing
        /// lock around validation and session teardown.
        /// </summary>
        internal static object SyncRoot, CacheLock;
        private static Ser licenseCache,validationCache;
        /// <summary>
        /// GetLicense sets isLicensing before validating, so a call that re-enters during
        /// validation returns an empty LicenseHandle. InitializeLicensing uses isInitialized to run
        /// only once.
        /// </summary>
        private static bool isLicensing, isInitialized;
        internal static byte[] EmptyBytes, EncryptionKey, EncryptionIv;
        private uint rngStateA, rngStateB, rngStateC, rngStateD, rngStateE;
        internal static string KeyPrefix,LicenseBlob;
        private static System.Timers.Timer refreshTimer;
        private static System.DateTime lastCheckTime;
        private static byte[] pendingData;
        private static bool hasPendingData;
        private static string PrimaryKey, SecondaryKey, TertiaryKey, CachedBiosSerial;
        private static bool isValidated, isRevoked;
        private static object stateLock;
        private static bool isTrialExpired;
        internal static bool IsLicensed;
        /// <summary>
        /// The static constructor sets LicenseStatus to -1, which is its value until other code
        /// changes it.
        /// </summary>
        internal static int LicenseStatus;
        internal static LicenseKeyProvider.LicenseSettings CurrentRecord;
        private static string CachedLocation;
        internal static string LastProductKey, LicenseFilePath;
        private static string CpuId;
        /// <summary>
        /// Each hardware string below is paired with a bool flag. The static constructor starts
        /// every string empty and every flag false.
        /// </summary>
        private static bool CpuIdLoaded;
        private static string BiosSerial;
        private static bool BiosSerialLoaded;
        private static string DiskSerial;
        private static bool DiskSerialLoaded;
        private static string MacAddress;
        private static bool MacAddressLoaded;
        private static string cachedCpuId;
        private static bool cpuIdLoaded;
        private static string cachedBiosSerial;
        private static bool biosSerialLoaded;
        private static string cachedDiskSerial;
        private static bool diskSerialLoaded;
        private static string cachedDriveSerial;
        private static bool driveSerialLoaded;
        private static string cachedDeviceName;
        private static bool deviceNameLoaded;
        /// <summary>
        /// These are raw Win32 imports for file I/O, window enabling, process termination and
        /// network adapter listing. GetAdaptersInfo takes its buffer size by reference.
        /// </summary>
        [Dp("user32.dll",EntryPoint="EnableWindow")]internal static extern bool EnableWindow(System.IntPtr p0, bool p1);
        [Dp("kernel32.dll",EntryPoint="GetModuleFileName",SetLastError=true)]public static extern uint GetModuleFileName([Ip.In]System.IntPtr p0, [Ip.Out]Stos p1, [Ip.In,Ip.MarshalAs(Ip.UnmanagedType.U4)]int p2);
        [Dp("kernel32.dll",EntryPoint="TerminateProcess",CharSet=Ip.CharSet.Auto,SetLastError=true)]internal static extern bool TerminateProcess(System.IntPtr p0, int p1);
        [Dp("kernel32.dll",EntryPoint="GetCurrentProcess",CharSet=Ip.CharSet.Ansi,SetLastError=true)]internal static extern System.IntPtr GetCurrentProcess();
        [Dp("kernel32",EntryPoint="GetFileSize",SetLastError=true)]private static extern uint GetFileSize(uint p0, System.IntPtr p1);
        [Dp("kernel32",EntryPoint="ReadFile",SetLastError=true)]private static extern uint ReadFile(uint p0, byte[] p1, uint p2, ref uint p3, System.IntPtr p4);
        [Dp("kernel32",EntryPoint="CreateFile",SetLastError=true)]private static extern uint CreateFile(string p0, uint p1, uint p2, System.IntPtr p3, uint p4, uint p5, System.IntPtr p6);
        [Dp("kernel32.dll",EntryPoint="CreateFile")]private static extern System.IntPtr CreateFileHandle(string p0, uint p1, int p2, System.IntPtr p3, int p4, int p5, System.IntPtr p6);
        [Dp("kernel32.dll",EntryPoint="WriteFile",SetLastError=true)]private static extern bool WriteFile(uint p0, byte[] p1, uint p2, ref uint p3, System.IntPtr p4);
        [Dp("kernel32.dll",EntryPoint="CloseHandle",SetLastError=true)]private static extern bool CloseHandle(uint p0);
        [Dp("iphlpapi.dll",EntryPoint="GetAdaptersInfo",CharSet=Ip.CharSet.Ansi)]internal static extern int GetAdaptersInfo(System.IntPtr p0, ref long p1);
        /// <summary>
        /// Sets every static field to a known empty, false or -1 value before any member runs, so
        /// no path sees a null string or a null lock object.
        /// </summary>
        [Str(Mio.NoInlining)]static LicenseKeyProvider()
        {
            SyncRoot=new object();
            CacheLock=new object();
            licenseCache=new Ser();
            validationCache=new Ser();
            isLicensing=false;isInitialized=false;
            EmptyBytes=new byte[0];
            EncryptionKey=new byte[32];
            EncryptionIv=new byte[16];
            KeyPrefix=string.Empty;LicenseBlob=string.Empty;pendingData=new byte[0];hasPendingData=false;
            PrimaryKey=string.Empty;SecondaryKey=string.Empty;TertiaryKey=string.Empty;CachedBiosSerial=string.Empty;isValidated=false;
            isRevoked=false;stateLock=new object();isTrialExpired=false;
            IsLicensed=false;LicenseStatus=-1;CurrentRecord=null;CachedLocation=null;LastProductKey=string.Empty;LicenseFilePath=string.Empty;
            CpuId=string.Empty;CpuIdLoaded=false;
            BiosSerial=string.Empty;BiosSerialLoaded=false;DiskSerial=string.Empty;DiskSerialLoaded=false;MacAddress=string.Empty;
            MacAddressLoaded=false;cachedCpuId=string.Empty;cpuIdLoaded=false;cachedBiosSerial=string.Empty;biosSerialLoaded=false;cachedDiskSerial=string.Empty;
            diskSerialLoaded=false;cachedDriveSerial=string.Empty;driveSerialLoaded=false;cachedDeviceName=string.Empty;deviceNameLoaded=false;
        }
        [Str(Mio.NoInlining)]private static int GetProbeValue()
        {
            return 0;
        }
        [Str(Mio.NoInlining)]private void RunLicenseWork(object e, System.ComponentModel.DoWorkEventArgs @as)
        {
            // The argument array is packed by GetLicense in a fixed order: context, type,
            // instance, then the allowExceptions flag. Both methods must keep that order.
            object[] by=(object[])@as.Argument;
            System.ComponentModel.LicenseContext @do=by[0]as System.ComponentModel.LicenseContext;
            System.Type @if=by[1]as System.Type;
            object @in=by[2];
            bool @is=(bool)by[3];
            bool or=false;
            try
            {
                // The lock is taken with the ref-flag overload, so the finally block releases it
                // only if it was actually acquired.
                System.Threading.Monitor.Enter(SyncRoot,ref or);
                // The result goes into DoWorkEventArgs.Result, but OnWorkCompleted does not read
                // it. The caller has already received a placeholder handle.
                @as.Result=ValidateLicense(@do,@if,@in,@is,false,false,false,"","",null,false,false,false);
            }
            finally
            {
                if(or){System.Threading.Monitor.Exit(SyncRoot);}
            }
        }
        [Str(Mio.NoInlining)]private void OnWorkCompleted(object e, System.ComponentModel.RunWorkerCompletedEventArgs @as)
        {
            bool by=false;
            try
            {
                System.Threading.Monitor.Enter(SyncRoot,ref by);
                // Ends the license session under the same lock as validation, so teardown cannot
                // overlap a validation run.
                LicenseCore.LicenseSession.EndSession();
            }
            finally
            {
                if(by){System.Threading.Monitor.Exit(SyncRoot);}
            }
        }
        [Str(Mio.NoInlining)]public override System.ComponentModel.License GetLicense(System.ComponentModel.LicenseContext e, System.Type @as, object by, bool @do)
        {
            // The session is marked started before any early return, including the re-entrant one.
            LicenseCore.LicenseSession.IsStarted=true;
            if(isLicensing){return new LicenseHandle(this,"");}
            isLicensing=true;
            bool @if=true;
            // Only an explicit design-time context turns off the background path. A null context
            // counts as run time.
            if(e!=null){if(e.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime){@if=false;}}
            // GetProbeValue returns 0, which differs from seedMagic, so this branch is entered
            // whenever @if is true.
            if(GetProbeValue()!=seedMagic)
            {
                if(@if)
                {
                    var @in = new System.ComponentModel.BackgroundWorker();
                    @in.DoWork += RunLicenseWork;
                    @in.RunWorkerCompleted += OnWorkCompleted;
                    var @is=@in;
                    var on = new object[4];on[0] = e;on[1] = @as;on[2] = by;on[3] = @do;
                    @is.RunWorkerAsync(on);
                    // The caller gets this empty handle at once, before the worker has finished
                    // validating.
                    return new LicenseHandle(this,"");
                }
            }
            var @or=ValidateLicense(e,@as,by,@do,false,false,false,"","",null,false,false,false);
            // Only the synchronous path clears isLicensing and ends the session here.
            isLicensing=false;LicenseCore.LicenseSession.EndSession();
            return @or;
        }
        [Str(Mio.NoInlining)]internal static void InitializeLicensing()
        {
            if (!isInitialized)
            {
                // The flag is set before the lock is taken, so a second call returns without
                // validating.
                isInitialized=true;
                bool e = false;
                try
                {
                    System.Threading.Monitor.Enter(SyncRoot, ref e);
                    // Validates with a null context, a type resolved from a token, and true for
                    // both the instance and the exception flag.
                    new LicenseKeyProvider().ValidateLicense(null, System.Type.GetTypeFromHandle(f.TypeTokenResolver.GetTypeHandle(33554459)), true, true, false, false, false, "", "",null, false, false,false);
                    LicenseCore.LicenseSession.EndSession();
                }
                finally
                {
                    if (e)
                    {
                        System.Threading.Monitor.Exit(SyncRoot);
                    }
                }
            }
        }
        [Str(Mio.NoInlining)]internal static string FormatLicenseMessage(string e)
        {
            string @as=GetLicenseDirectory(System.ComponentModel.LicenseManager.CurrentContext);
            // Format argument 0 is the license directory. Argument 1 is the assembly name, then
            // embedded string 20, then the caller's suffix.
            return string.Format(Resources.EmbeddedStringReader.GetString(16),@as,typeof(LicenseKeyProvider).Assembly.GetName().Name+Resources.EmbeddedStringReader.GetString(20)+e);
        }
        [Str(Mio.NoInlining)]internal static string FormatLicenseWarning(string e)
        {
            string @as=GetLicenseDirectory(System.ComponentModel.LicenseManager.CurrentContext);
            // Builds its text the same way as FormatLicenseMessage, but uses embedded string 24 as
            // the format.
            return string.Format(Resources.EmbeddedStringReader.GetString(24),@as,typeof(LicenseKeyProvider).Assembly.GetName().Name+Resources.EmbeddedStringReader.GetString(20)+e);
        }
        [Str(Mio.NoInlining)]internal static string GetTempLicensePath(string e)
        {
            // Uses the same format and file name as FormatLicenseMessage, but puts the user's temp
            // directory in place of the license directory.
            return string.Format(Resources.EmbeddedStringReader.GetString(16), System.IO.Path.GetTempPath(),typeof(LicenseKeyProvider).Assembly.GetName().Name+Resources.EmbeddedStringReader.GetString(20)+e);
        }
        [Str(Mio.NoInlining)]internal static string ComputeHexHash(string e)
        {
            // Null or empty input yields an empty string without hashing.
            if(e==null||e.Length==0){return string.Empty;}
            // Encoding.Default is the system's active code page, so non-ASCII input can hash
            // differently on different machines.
            byte[] @as = System.Text.Encoding.Default.GetBytes(e);
            byte[] by=Resources.EmbeddedStringReader.ComputeHash(@as);
            // BitConverter.ToString renders bytes as uppercase pairs joined by dashes; {0xAB,0x01}
            // becomes "AB-01". Every occurrence of embedded string 28 is then removed.
            return System.BitConverter.ToString(by).Replace(Resources.EmbeddedStringReader.GetString(28),"");
        }
        [Str(Mio.NoInlining)]internal static string GetLicenseDirectory(System.ComponentModel.LicenseContext e)
        {
            string @as=null;
            if(e!=null)
            {
                // At design time, the host's type resolution service can give the path of the
                // loaded assembly.
                var @by=(System.ComponentModel.Design.ITypeResolutionService)e.GetService(typeof(System.ComponentModel.Design.ITypeResolutionService));
                if(@by!=null)
                {
                    @as=System.IO.Path.GetDirectoryName(@by.GetPathOfAssembly(typeof(LicenseKeyProvider).Assembly.GetName()));
                }
            }
            if(@as!=null){return @as;}
            @as=typeof(LicenseKeyProvider).Assembly.CodeBase;
            // If the CodeBase begins with embedded string 32, that prefix is removed. Otherwise
            // the module's full file name is used instead.
            if(@as.StartsWith(Resources.EmbeddedStringReader.GetString(32)))
            {
                @as=@as.Replace(Resources.EmbeddedStringReader.GetString(32),"");
            }
            else
            {
                @as=typeof(LicenseKeyProvider).Module.FullyQualifiedName;
            }
            return System.IO.Path.GetDirectoryName(@as);
        }
        [Str(Mio.NoInlining)]internal void SeedRandom(int e)
        {
            // The seed fills only rngStateA. The fixed constants fill the other three words, so
            // the same seed always replays the same sequence.
            rngStateA=(uint)e;
            rngStateB=xorSeedB;rngStateC=xorSeedC;rngStateD=xorSeedD;
        }
        [Str(Mio.NoInlining)]internal int NextRandom()
        {
            // This is a four-word xorshift step. The words shift down one place, and the new
            // rngStateD mixes the old first word with the old last word.
            uint e=rngStateA^(rngStateA<<11);rngStateA=rngStateB;rngStateB=rngStateC;rngStateC=rngStateD;
            rngStateD=rngStateD^(rngStateD>>19)^(e^(e>>8));
            // Masking to 31 bits and rejecting 2147483647 keeps results in 0..2147483646. For seed
            // 0, the first call gives D = 273326509 ^ 521 ^ 0 = 273327012, and that number is
            // returned.
            uint @as=rngStateD&2147483647u;
            if(@as==2147483647u)
            {
                // The recursion redraws only on the single rejected value, so it is rarely more
                // than one level deep.
                return NextRandom();
            }
            return(int)@as;
        }
    }
}
