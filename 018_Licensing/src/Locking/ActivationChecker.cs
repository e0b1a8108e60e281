/*
 * Wraps calls to ComponentLicenseProvider.RunCheck, reporting the outcome as a string, as a bool,
 * or as a message plus false. The read and verify paths each take the lock
 * ComponentLicenseProvider.SyncRoot, which AesCipher also uses, so no two checks run at once.
 * ReadCachedValue empties CachedValue, runs the check, records the CachedRead stage on the
 * LicenseCore singleton and returns whatever CachedValue then holds. VerifyLicenseKey passes the
 * received message as the key and records the KeyVerified stage only when the check returns
 * non-null.
 */
using System;
using System.Management;
using System.Runtime.CompilerServices;
using fastJSON;
using App.Resources;
using Interop;
using Licensing;
using Startup;

namespace Locking
{
internal class ActivationChecker
    {
        /// <summary>
        /// Emptied at the start of each ReadCachedValue and returned at its end. If nothing writes
        /// it during the check, callers get an empty string.
        /// </summary>
        internal static string CachedValue;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool DenyAccessPrimary()
        {
            // Shows a message decoded from resource 896 and returns false, so a caller can return
            // this call's result directly.
            ComponentLicenseProvider.ShowMessage(KeyValidator.DecodeResourceString(896));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool DenyAccessSecondary()
        {
            ComponentLicenseProvider.ShowMessage(KeyValidator.DecodeResourceString(900));
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadCachedValue()
        {
            // Holding the shared lock across the reset, the check and the return stops another
            // thread from changing CachedValue in between.
            lock (ComponentLicenseProvider.SyncRoot)
            {
                CachedValue = "";
                new ComponentLicenseProvider().RunCheck(null, Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554502)), null, true, false, true, false, "", "", null, false, false, false);
                // The record, confirm and close calls run after every check, whatever RunCheck
                // returned, unlike VerifyLicenseKey.
                LicenseCore.GetInstance().RecordStage(LicenseStage.CachedRead);
                LicenseCore.GetInstance().ConfirmStage(LicenseStage.CachedRead);
                LicenseCore.GetInstance().CloseStage(LicenseStage.CachedRead);

                return CachedValue;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string ReadCachedValue(
       bool isTagRequired, bool isAgitatorTagRequired, bool isMultiCarrierTagRequired, bool isMultiWasherTagRequired, bool isTableTagRequired, bool UpdateAllTags)
        {
            lock (ComponentLicenseProvider.SyncRoot)

            {
                CachedValue = "";
                // Same as the parameterless overload, except that the key argument comes from
                // ComposeLicenseKeyForVariant applied to the six tag flags.
                new ComponentLicenseProvider().RunCheck(null, Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554502)), null, true, false, true, false, ComponentLicenseProvider.ComposeLicenseKeyForVariant(isTagRequired, isAgitatorTagRequired, isMultiCarrierTagRequired, isMultiWasherTagRequired, isTableTagRequired, UpdateAllTags), "", null, false, false, false);
                LicenseCore.GetInstance().RecordStage(LicenseStage.CachedRead);
                LicenseCore.GetInstance().ConfirmStage(LicenseStage.CachedRead);
                LicenseCore.GetInstance().CloseStage(LicenseStage.CachedRead);

                return CachedValue;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool VerifyLicenseKey(string receivedMessage)
        {
            lock (ComponentLicenseProvider.SyncRoot)

            {
                // Success means only that RunCheck returned non-null. On a null result the method
                // returns false and records no stage.
                if (new ComponentLicenseProvider().RunCheck(null, Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554502)), null, true, false, false, true, receivedMessage, "", null, false, false, false) != null)
                {
                    LicenseCore.GetInstance().RecordStage(LicenseStage.KeyVerified);
                    LicenseCore.GetInstance().ConfirmStage(LicenseStage.KeyVerified);
                    LicenseCore.GetInstance().CloseStage(LicenseStage.KeyVerified);
                  
                    return true;
                }
                else
                {
               
                    return false;
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public ActivationChecker()
        {
            Bootstrapper.Initialize();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        static ActivationChecker()
        {
            // Bootstrapper.Initialize runs before any static member is used. CachedValue then
            // starts as an empty string rather than null.
            Bootstrapper.Initialize();
            CachedValue = "";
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
