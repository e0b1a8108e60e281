/*
 * Runs license checks and protected reads through a new RuntimeLicenseProvider's CallService
 * against IBlobService, always while holding RuntimeLicenseProvider.SyncRoot so one such call runs
 * at a time. Both read overloads clear the static LastResult, make the call, then mark KeyRead on
 * LicenseSession.Current() as pending, checked and done in that order, and return LastResult.
 * ValidateLicense passes the caller's key and marks KeyValidated the same way, but only when the
 * call returns non-null. The two Fail methods show a looked-up message and return false.
 */
using App.Resources2;
using Licensing;
using System.Runtime.CompilerServices;

namespace LicenseLocking
{
    class ActivationGuard
    {
        /// <summary>
        /// Shared result slot for both ReadProtectedValue overloads. It is reset to an empty string
        /// before each call and read after it, so its value only belongs to the current caller
        /// while the lock is held.
        /// </summary>
        internal static string LastResult;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public ActivationGuard()
        {
            f.Bootstrap.Initialize();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        static ActivationGuard()
        {
            f.Bootstrap.Initialize();
            LastResult = "";
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool FailFirstCheck()
        {
            // Shows the message found at this lookup index and always reports failure, so callers
            // get false whatever the message says.
            RuntimeLicenseProvider.ShowMessage(EmbeddedStringLoader.LookupString(996));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool FailSecondCheck()
        {
            RuntimeLicenseProvider.ShowMessage(EmbeddedStringLoader.LookupString(1000));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadProtectedValue()
        {
            lock (RuntimeLicenseProvider.SyncRoot)
            {
                LastResult = "";
                // Passes an empty string where the other overload passes a key built from six
                // flags. The return value is ignored, and the result comes back through
                // LastResult.
                new RuntimeLicenseProvider().CallService(null, typeof(IBlobService), null, true, false, true, false, "", "", null, false, false, false);
                LicenseSession.Current().MarkPending(LicenseInfo.KeyRead);
                LicenseSession.Current().MarkChecked(LicenseInfo.KeyRead);
                LicenseSession.Current().MarkDone(LicenseInfo.KeyRead);
                return LastResult;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadProtectedValue(bool first, bool second, bool third, bool fourth, bool fifth, bool sixth)
        {
            lock (RuntimeLicenseProvider.SyncRoot)
            {
                LastResult = "";
                // GetLicenseKey turns the six flags into the key before the call. Apart from the
                // key, this matches the parameterless overload step for step.
                new RuntimeLicenseProvider().CallService(null, typeof(IBlobService), null, true, false, true, false, RuntimeLicenseProvider.GetLicenseKey(first, second, third, fourth, fifth, sixth), "", null, false, false, false);
                LicenseSession.Current().MarkPending(LicenseInfo.KeyRead);
                LicenseSession.Current().MarkChecked(LicenseInfo.KeyRead);
                LicenseSession.Current().MarkDone(LicenseInfo.KeyRead);
                return LastResult;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool ValidateLicense(string licenseKey)
        {
            lock (RuntimeLicenseProvider.SyncRoot)
            {
                // A null reply means the key was not accepted. In that case the method returns
                // before touching the session, so KeyValidated is never marked.
                if (new RuntimeLicenseProvider().CallService(null, typeof(IBlobService), null, true, false, false, true, licenseKey, "", null, false, false, false) == null)
                {
                    return false;
                }
                LicenseSession.Current().MarkPending(LicenseInfo.KeyValidated);
                LicenseSession.Current().MarkChecked(LicenseInfo.KeyValidated);
                LicenseSession.Current().MarkDone(LicenseInfo.KeyValidated);
                return true;
            }
        }

        internal static bool AlwaysTrue()
        {
            return true;
        }

        internal static bool AlwaysFalse()
        {
            return false;
        }
    }
}
