/*
 * Reports license status as text or as a flag. Each query holds LicenseKeyProvider.SyncRoot and
 * runs LicenseKeyProvider.Execute. When that succeeds, it refreshes a LicenseRecord entry through
 * LicenseGuard by calling Invalidate, Reload and then Notify. GetLicenseInfo returns whatever the
 * static LicenseText holds after Execute. The error helpers show a message and return false, so a
 * caller can return their result directly.
 */
using System.ServiceModel;
using System.Security.Cryptography;
using Serilog;
using LiteDB;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Common;
using System.Reflection;
using System.Management;
using System.Windows.Forms;
using Licensing2;

namespace Licensing
{
    class LicenseState
    {
        
        
        public static bool ShowAccessDenied()
        {
            LicenseKeyProvider.ShowMessage(
                "The License data is invalid. Please contact the developers.");
            return false;
        }
        
        /// <summary>
        /// Reset to an empty string at the start of each GetLicenseInfo call, so an Execute run
        /// that sets nothing yields "".
        /// </summary>
        internal static string LicenseText;
        
        
        public static bool ShowLicenseError()
        {
            LicenseKeyProvider.ShowMessage(
                "Unable to save the license without a valid container id");
            return false;
        }

        public static string GetLicenseInfo()
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                LicenseText = "";
                new LicenseKeyProvider().Execute(null, typeof(LicenseOperation), null, true, false, true, false, "", "", null, false, false, false);

                // Runs after Execute, so the refresh sees whatever Execute stored.
                LicenseGuard.GetLicenseInfo().Invalidate(LicenseRecord.License);
                LicenseGuard.GetLicenseInfo().Reload(LicenseRecord.License);
                LicenseGuard.GetLicenseInfo().Notify(LicenseRecord.License);

                return LicenseText;
            }
        }
        
        /// <summary>
        /// Works like the parameterless overload, except that BuildKeyForMode turns the six flags
        /// into a key and passes it as Execute's first string argument.
        /// </summary>
        public static string GetLicenseInfo(bool enforceMachineIdentity, bool genericOnly, bool enforceMachineActions, bool singleCertificate, bool statisticsMode, bool nullifyIfExpired)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                LicenseText = "";
                new LicenseKeyProvider().Execute(null, typeof(LicenseOperation), null, true, false, true, false, 
                                                 LicenseKeyProvider.BuildKeyForMode(enforceMachineIdentity, genericOnly, enforceMachineActions, singleCertificate, statisticsMode, nullifyIfExpired), "", null, false, false, false);

                LicenseGuard.GetLicenseInfo().Invalidate(LicenseRecord.License);
                LicenseGuard.GetLicenseInfo().Reload(LicenseRecord.License);
                LicenseGuard.GetLicenseInfo().Notify(LicenseRecord.License);
            }
            return LicenseText;
        }
        
        
        /// <summary>
        /// When Execute returns null, returns false and leaves the RegisteredKey record untouched.
        /// Only a non-null result triggers the refresh.
        /// </summary>
        public static bool IsKeyRegistered(string key)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (new LicenseKeyProvider().Execute(null, typeof(LicenseOperation), null, true, false, false, true, key, "", null, false, false, false) != null)
                {
                    LicenseGuard.GetLicenseInfo().Invalidate(LicenseRecord.RegisteredKey);
                    LicenseGuard.GetLicenseInfo().Reload(LicenseRecord.RegisteredKey);
                    LicenseGuard.GetLicenseInfo().Notify(LicenseRecord.RegisteredKey);
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Keeps LicenseText non-null before the first query.
        /// </summary>
        static LicenseState()
        {
            LicenseText = "";
        }        
    }
}

/// <summary>
/// WCF contract with one operation that takes and returns a byte array. By default WCF derives the
/// contract and action names from these type and method names, so renaming them changes the
/// contract on the wire.
/// </summary>
[System.Reflection.Obfuscation(Exclude=true, StripAfterObfuscation=false)]
[System.ServiceModel.ServiceContract]
public interface ILicenseService
{
    
    [System.Reflection.Obfuscation(Exclude=true, StripAfterObfuscation=false)]
    [System.ServiceModel.OperationContract]
    byte[] ProcessLicense(byte[] data);
}
