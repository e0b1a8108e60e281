/*
 * Wraps an MLMObject instance and forwards each licensing call to it unchanged: startup, shutdown,
 * feature lock and unlock, license checks and opening the license utility. Each call passes back
 * the wrapped object's bool result and error message. A static constructor first hooks assembly
 * resolution, so the MLMObject assembly can be found through its COM registration when normal
 * probing fails.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;

namespace MLMAnyObject
{
    public class MLMAnyObject
    {
        private MLMObject.MLMObject baseObject;

        /// <summary>
        /// Runs once per app domain, when the class is first used, so the handler is in place for
        /// every later instance.
        /// </summary>
        static MLMAnyObject()
        {
            string assemblyPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            AppDomain.CurrentDomain.AssemblyResolve += (_, e) =>
            {
                // Only names beginning with MLMObject are handled; all other requests get null,
                // leaving them to other resolvers or the default failure.
                if (e.Name.StartsWith("MLMObject", StringComparison.OrdinalIgnoreCase))
                {
                    var registryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(@"CLSID\{7B165C8B-3D1F-4C40-AE0F-DE59136E1BDA}\InprocServer32");
                    if (registryKey != null)
                    {
                        var codebase = Convert.ToString(registryKey.GetValue("CodeBase"));
                        if (!string.IsNullOrEmpty(codebase))
                        {
                            // CodeBase holds a URI, and only file URIs are loaded, by local path;
                            // a missing key, an empty value or a non-file URI falls through to
                            // null.
                            var uri = new Uri(codebase);
                            if (uri.IsFile)
                            {
                                return Assembly.LoadFile(uri.LocalPath);
                            }
                        }
                    }
                }

                return null;
            };
        }

        public MLMAnyObject()
        {
            baseObject = new MLMObject.MLMObject();
        }

        public bool Startup(out string errorMessage)
        {
            return baseObject.Startup(out errorMessage);
        }

        public bool Shutdown(out string errorMessage)
        {
            return baseObject.Shutdown(out errorMessage);
        }

        public bool Lock(string feature, string version, out string errorMessage)
        {
            return baseObject.Lock(feature, version, out errorMessage);
        }

        public bool Unlock(string feature, out string errorMessage)
        {
            return baseObject.Unlock(feature, out errorMessage);
        }

        public bool OpenLicenseUtility(out string errorMessage)
        {
            return baseObject.OpenLicenseUtility(out errorMessage);
        }

        public bool IsLicenseValid(string feature, out string errorMessage)
        {
            return baseObject.IsLicenseValid(feature, out errorMessage);
        }
    }
}
