/*
 * Runs guarded session steps against LicenseKeyProvider and LicenseSession. The two Deny methods
 * show an embedded message and return false. Both LoadCachedValue overloads clear CachedValue,
 * call lj under SyncRoot, make the same three session calls with StatusCode.Inbuilt, and return
 * whatever CachedValue then holds. TrySaveValue makes those three calls with
 * StatusCode.ExternalAssembly, and only when lj returns non-null.
 */
using System;
using System.Runtime.CompilerServices;
using f;
using Licensing;
using Resources;

namespace EncryptionHelpers
{
    internal class SessionGuard
    {
        /// <summary>
        /// Result slot read back by LoadCachedValue; it is cleared inside the lock, so each caller
        /// sees only what its own lj call left there.
        /// </summary>
        internal static string CachedValue = "";
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool DenyWithNotice()
        {
            LicenseKeyProvider.ShowMessage(EmbeddedStringReader.ft(904));

            // Always false, so a caller can return this method's result directly as its denial.
            return false;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool DenyWithAlternateNotice()
        {
            LicenseKeyProvider.ShowMessage(EmbeddedStringReader.ft(908));

            return false;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string LoadCachedValue()
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                CachedValue = "";
                new LicenseKeyProvider().lj(null, Type.GetTypeFromHandle(TypeTokenResolver.e53w34m968awCm9P85taUZe(33554496)), null, true, false, true, false, "", "", null, false, false, false);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(StatusCode.Inbuilt);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(StatusCode.Inbuilt);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(StatusCode.Inbuilt);
                // Read while the lock is still held, so no other caller can clear CachedValue
                // between the session calls and this return.
                return CachedValue;
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string LoadCachedValue(bool option1, bool option2, bool option3, bool option4, bool option5, bool option6)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                CachedValue = "";
                // Differs from the parameterless overload only by passing the string from
                // SelectFingerprint in place of the first empty string.
                new LicenseKeyProvider().lj(null, Type.GetTypeFromHandle(TypeTokenResolver.e53w34m968awCm9P85taUZe(33554496)), null, true, false, true, false, LicenseKeyProvider.SelectFingerprint(option1, option2, option3, option4, option5, option6), "", null, false, false, false);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(StatusCode.Inbuilt);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(StatusCode.Inbuilt);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(StatusCode.Inbuilt);
                return CachedValue;
            }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool TrySaveValue(string value)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                // A null result from lj ends the call with false before any session call is made.
                if (new LicenseKeyProvider().lj(null, Type.GetTypeFromHandle(TypeTokenResolver.e53w34m968awCm9P85taUZe(33554496)), null, true, false, false, true, value, "", null, false, false, false) == null)
                    return false;
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(StatusCode.ExternalAssembly);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(StatusCode.ExternalAssembly);
                LicenseSession.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(StatusCode.ExternalAssembly);
                return true;
            }
        }
    }
}
