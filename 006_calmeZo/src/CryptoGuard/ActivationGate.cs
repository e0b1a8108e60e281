using System;
using System.Windows.Forms;
using calmeZo.Utilities.FileManagement;
using calmeZo.GlobalResources;
using System.Reflection;
using CryptoGuard;

namespace CryptoGuard
{
#if USE_OBFUSCATION_ATTTRIBUTES
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif
    internal class ActivationGate
    {
#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES

        internal static string CachedValue = string.Empty;

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES 
        public static bool DenyAccess()
        {
            Licensing.HardwareLicenseProvider.ShowMessage(EmbeddedResources.ResourceStringLoader.DecryptString(928));

            return false;
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES 
        public static bool DenyAccessSecondary()
        {
            Licensing.HardwareLicenseProvider.ShowMessage(EmbeddedResources.ResourceStringLoader.DecryptString(932));

            return false;
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES        
        public static string GetCachedValue()
        {
            lock (Licensing.HardwareLicenseProvider.SyncRoot)
            {
                CachedValue = string.Empty;

                new Licensing.HardwareLicenseProvider().Execute(null, Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554494)), null, true, false, true, false, "", "", null, false, false, false);

                LicenseRuntime.GetInstance().BeginEvent(LogEvent.ActivationPrompt);
                LicenseRuntime.GetInstance().EndEvent(LogEvent.ActivationPrompt);

                LicenseRuntime.GetInstance().RecordEvent(LogEvent.ActivationPrompt);
                return CachedValue;
            }
            
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES        
        public static string GetCachedValue(bool yesno, bool retry, bool asAnswer, bool button3, bool button4, bool button5)
        {
            lock (Licensing.HardwareLicenseProvider.SyncRoot)
            {
                CachedValue = string.Empty;

                new Licensing.HardwareLicenseProvider().Execute(null, Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554494)), null, true, false, true, false, Licensing.HardwareLicenseProvider.ComposeButtons(yesno, retry, asAnswer, button3, button4, button5), "", null, false, false, false);

                LicenseRuntime.GetInstance().BeginEvent(LogEvent.ActivationPrompt);
                LicenseRuntime.GetInstance().EndEvent(LogEvent.ActivationPrompt);

                LicenseRuntime.GetInstance().RecordEvent(LogEvent.ActivationPrompt);
                return CachedValue;
            }
        }

#if USE_OBFUSCATION_ATTTRIBUTES
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
#endif // USE_OBFUSCATION_ATTTRIBUTES        
        public static bool ValidateKey(string yesNoCancel)
        {
            lock (Licensing.HardwareLicenseProvider.SyncRoot)
            {
                if (new Licensing.HardwareLicenseProvider().Execute(null, Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554494)), null, true, false, false, true, yesNoCancel, "", null, false, false, false) != null)
                {
                    LicenseRuntime.GetInstance().BeginEvent(LogEvent.KeyValidation);
                    LicenseRuntime.GetInstance().EndEvent(LogEvent.KeyValidation);
                    LicenseRuntime.GetInstance().RecordEvent(LogEvent.KeyValidation);

                    return true;
                }
                else
                {
                    return false;
                }
            }
        }
    }
}
