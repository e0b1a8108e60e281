/*
 * Gives access to a setting through LicenseGuard. Each access method holds LicenseGuard.SyncRoot
 * and runs the guard with a fixed flag set. The loaders read their text from the static LoadedText
 * after the run. After a successful run, each method calls Update, Notify and Confirm on the
 * LicenseService instance, in that order. The two Deny methods show a resource message and return
 * false, so a caller can return them directly.
 */
using System;
using App.Resources2;
using Licensing2;

namespace Licensing
{
    class SettingsStore
    {
        static SettingsStore()
        {
            LoadedText = "";
        }

        /// <summary>
        /// Output slot for the loaders: emptied before each run and read right after it, inside the
        /// lock.
        /// </summary>
        internal static string LoadedText;



        public static bool DenyWithNotice()
        {
            LicenseGuard.ShowMessage(EmbeddedResourceDecryptor.GetString(1148));
            return false;
        }

        public static bool DenyWithAlternateNotice()
        {
            LicenseGuard.ShowMessage(EmbeddedResourceDecryptor.GetString(1152));
            return false;
        }

        public static string LoadSetting()
        {
            lock (LicenseGuard.SyncRoot)
            {
                // Emptying first means the method returns an empty string, not an earlier result,
                // when the run stores nothing.
                LoadedText = "";
                new LicenseGuard().Run(null, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554505)), null, true, false, true, false, "", "", null, false, false, false);
                // The three service calls use the SettingLoad key and run whatever the guard
                // returned, since this method never checks the result.
                LicenseService.GetInstance().Update(LicenseKey.SettingLoad);
                LicenseService.GetInstance().Notify(LicenseKey.SettingLoad);
                LicenseService.GetInstance().Confirm(LicenseKey.SettingLoad);
                var textPack = LoadedText;
                return textPack;
            }
        }

        public static string LoadSettingWithOptions(bool e, bool g, bool @as, bool by, bool @do,
            bool @if)
        {
            lock (LicenseGuard.SyncRoot)
            {
                LoadedText = "";
                // Same flags as LoadSetting, but the key string is built by BuildKey from the six
                // flags instead of being empty.
                new LicenseGuard().Run(null, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554505)), null, true, false, true,
                    false, LicenseGuard.BuildKey(e, g, @as, by, @do, @if), "", null, false, false, false);
                LicenseService.GetInstance().Update(LicenseKey.SettingLoad);
                LicenseService.GetInstance().Notify(LicenseKey.SettingLoad);
                LicenseService.GetInstance().Confirm(LicenseKey.SettingLoad);

                var textPack2 = LoadedText;
                return textPack2;
            }
        }

        public static bool IsPresent(string e)
        {
            lock (LicenseGuard.SyncRoot)
            {
                // The argument goes in as the key string; a null result returns false at once and
                // skips the SettingCheck service calls.
                if (new LicenseGuard().Run(null, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554505)), null, true, false,
                    false, true, e, "", null, false, false, false) == null)
                {
                    return false;
                }

                LicenseService.GetInstance().Update(LicenseKey.SettingCheck);
                LicenseService.GetInstance().Notify(LicenseKey.SettingCheck);
                LicenseService.GetInstance().Confirm(LicenseKey.SettingCheck);
            }

            return true;
        }
    }
}
