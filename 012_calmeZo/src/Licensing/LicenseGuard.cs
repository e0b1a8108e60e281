/*
 * Holds static license state and runs license validation or activation through LicenseKeyProvider
 * under its shared SyncRoot lock, after which InvokeFeatureMethods runs. While isInitialized is
 * false, that method raises Renewed and calls methods on attribute-marked types found by
 * reflection, and it raises Expired on every call. Ready and Expired are raised at once if a
 * handler is attached; otherwise a two-second timer keeps checking until one appears, raises it
 * and stops itself. SaveLicense stores the bytes in the current LicenseContext and in files whose
 * paths come from a hex digest, and falls back to a temporary path if a write fails.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Threading;
using App.Crypto;
using Licensing2;

namespace Licensing
{
    internal class LicenseGuard
    {
        /// <summary>
        /// Created once in the static constructor and returned by GetLicenseInfo whether or not
        /// validation ran.
        /// </summary>
        private static LicenseManager2 licenseInfo;

        /// <summary>
        /// When this or isExpired is true, GetLicenseInfo skips validation and returns licenseInfo
        /// as it is.
        /// </summary>
        internal static bool isRevoked;

        internal static bool isExpired;

        internal static Timer retryTimer;

        internal static Timer pollTimer;

        /// <summary>
        /// Set on the first pass through InvokeFeatureMethods so the Renewed event and the
        /// reflection scan run only while it is false.
        /// </summary>
        internal static bool isInitialized;

        internal static event ChangeHandler Expired;

        internal static event ChangeHandler Renewed;

        public static event ReadyHandler Ready;

        static LicenseGuard()
        {
            d.Initializer.Initialize();
            licenseInfo = new LicenseManager2();
            isRevoked = false;
            isExpired = false;
            retryTimer = null;
            pollTimer = null;
            isInitialized = false;
        }

        public LicenseGuard()
        {
            d.Initializer.Initialize();
        }

        /// <summary>
        /// If Ready has a handler, stops any pending timer and raises Ready synchronously while
        /// holding the lock; otherwise starts a timer only if none exists, so repeated calls never
        /// stack timers.
        /// </summary>
        internal static void RunPollCycle()
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (Ready != null)
                {
                    if (pollTimer != null)
                    {
                        // Change(-1, -1) disables further callbacks, and clearing the field lets a
                        // later cycle create a fresh timer.
                        pollTimer.Change(-1, -1);
                        pollTimer = null;
                    }
                    Ready();
                }
                else if (pollTimer == null)
                {
                    pollTimer = new Timer(OnPollTick, null, 2000, 2000);
                }
            }
        }

        internal static void OnPollTick(object e)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                // A tick can race with RunPollCycle, which may already have raised Ready and
                // cleared the timer; this check means Ready fires once per timer.
                if (Ready == null || pollTimer == null)
                {
                    return;
                }
                pollTimer.Change(-1, -1);
                pollTimer = null;
                Ready();
            }
        }

        internal static void InvokeFeatureMethods()
        {
            // If this check returns true, the method returns before any event is raised or any
            // timer is touched.
            if (EmbeddedPayloadDecryptor.DecryptEmbeddedPayload(228))
            {
                return;
            }

            if (!isInitialized)
            {
                isInitialized = true;
                if (Renewed != null)
                {
                    Renewed();
                }
                string attributeTypeName = EmbeddedPayloadDecryptor.DecryptString(944);
                string featureName = EmbeddedPayloadDecryptor.DecryptString(948);

                try
                {
                    Type[] types = typeof(LicenseGuard).Assembly.GetTypes();
                    for (int i = 0; i < types.Length; i++)
                    {
                        // Passing false means attributes inherited from base types are not
                        // considered.
                        object[] typeAttributes = types[i].GetCustomAttributes(false);
                        bool marked = false;
                        for (int k = 0; k < typeAttributes.Length; k++)
                        {
                            if (typeAttributes[k].GetType().FullName == attributeTypeName && ((ObfuscationAttribute)typeAttributes[k]).Feature == featureName)
                            {
                                marked = true;
                                break;
                            }
                        }
                        if (!marked)
                        {
                            continue;
                        }

                        // GetMethods returns public methods only; invoking with a null target
                        // succeeds only for static parameterless ones, and any exception ends the
                        // whole scan silently through the catch below.
                        MethodInfo[] methods = types[i].GetMethods();
                        for (int j = 0; j < methods.Length; j++)
                        {
                            MethodInfo methodInfo = methods[j];
                            object[] customAttributes = methodInfo.GetCustomAttributes(false);
                            for (int k = 0; k < customAttributes.Length; k++)
                            {
                                if (customAttributes[k].GetType().FullName == attributeTypeName && ((ObfuscationAttribute)customAttributes[k]).Feature == featureName)
                                {
                                    // A method carrying two matching attributes is invoked twice,
                                    // once per match.
                                    methodInfo.Invoke(null, new object[0]);
                                }
                            }
                        }
                    }
                }
                catch
                {
                }
            }

            // Same raise-now-or-retry pattern as RunPollCycle, but for Expired with retryTimer.
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (Expired != null)
                {
                    if (retryTimer != null)
                    {
                        retryTimer.Change(-1, -1);
                        retryTimer = null;
                    }
                    Expired();
                }
                else if (retryTimer == null)
                {
                    retryTimer = new Timer(OnRetryTick, null, 2000, 2000);
                }
            }
        }

        internal static void OnRetryTick(object e)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (Expired == null || retryTimer == null)
                {
                    return;
                }
                retryTimer.Change(-1, -1);
                retryTimer = null;
                Expired();
            }
        }

        /// <summary>
        /// Validation and InvokeFeatureMethods run inside this lock; Monitor locks are reentrant,
        /// so the nested lock on SyncRoot in InvokeFeatureMethods does not deadlock.
        /// </summary>
        public static LicenseManager2 GetLicenseInfo()
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                if (!isRevoked && !isExpired)
                {
                    new LicenseKeyProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554546)), null, true, false, false, false, "", "", null, false, false, false);
                    InvokeFeatureMethods();
                }
                return licenseInfo;
            }
        }

        public static void SaveLicense(string e)
        {
            // Reads the bytes from path e and passes that path as the second argument, so the
            // extra two-line file is written too.
            SaveLicense(LicenseKeyProvider.ReadAllBytes(e), e);
        }

        public static void SaveLicense(byte[] e)
        {
            // Passing null skips the two-line file, so only the key file is written.
            SaveLicense(e, null);
        }

        public static void SaveLicense(byte[] e, string aj)
        {
            if (!EmbeddedPayloadDecryptor.DecryptEmbeddedPayload(232))
            {
                return;
            }

            try
            {
                // Kept in its own try so a failing context still lets the file writes below run.
                LicenseContext currentContext = LicenseManager.CurrentContext;
                if (currentContext != null)
                {
                    currentContext.SetSavedLicenseKey(Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554504)), Convert.ToBase64String(e));
                }
            }
            catch
            {
            }

            // One digest feeds all three paths: the key file, the two-line file and the temporary
            // fallback.
            string text = LicenseKeyProvider.ComputeHexDigest(EmbeddedPayloadDecryptor.DecryptString(152));
            try
            {
                string key = LicenseKeyProvider.FormatLicenseMessage(text);
                LicenseKeyProvider.WriteAllBytes(key, e);
                if (aj != null)
                {
                    string path = LicenseKeyProvider.FormatLicenseError(text);
                    // First line is the source path, second line the protected bytes in base64.
                    File.WriteAllLines(path, new string[]
                    {
                        aj,
                        Convert.ToBase64String(EmbeddedPayloadDecryptor.ProtectBytes(e))
                    });
                }
            }
            catch (Exception)
            {
                // Reached if either write fails; when the key file was written but the two-line
                // file failed, the raw bytes end up at both the key path and the temporary path.
                try
                {
                    string key2 = LicenseKeyProvider.BuildTempFilePath(text);
                    LicenseKeyProvider.WriteAllBytes(key2, e);
                }
                catch
                {
                }
            }
        }

        public static byte[] GetLicenseBytes()
        {
            return LicenseKeyProvider.EmptyKeyBytes;
        }

        /// <summary>
        /// Unlike GetLicenseInfo, runs validation without checking isRevoked or isExpired; the
        /// string goes in the slot the byte overload leaves as an empty string.
        /// </summary>
        public static void ActivateLicense(string e)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                new LicenseKeyProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554549)), null, true, true, false, false, "", e, null, false, false, false);
                InvokeFeatureMethods();
            }
        }

        public static void ActivateLicense(byte[] e)
        {
            lock (LicenseKeyProvider.SyncRoot)
            {
                new LicenseKeyProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(f.ResourceLookup.GetTypeHandle(33554549)), null, true, true, false, false, "", "", e, false, false, false);
                InvokeFeatureMethods();
            }
        }

        /// <summary>
        /// Signature shared by the Expired and Renewed events, which take no arguments.
        /// </summary>
        internal delegate void ChangeHandler();

        public delegate void ReadyHandler();
    }
}
