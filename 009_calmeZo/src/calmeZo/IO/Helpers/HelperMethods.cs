/*
 * Reads integer settings from a string-to-string dictionary, falling back to a caller-given
 * default; the static constructor runs a license validation before first use.
 */
using System.Collections.Generic;
using System.ComponentModel;
using App.Licensing;

namespace calmeZo.IO.Helpers
{
    [LicenseProvider(typeof(ActivationLicenseProvider))]
    public static class HelperMethods
    {
        /// <summary>
        /// A null map, a missing key or unparsable text all yield defaultValue, e.g. "12" gives 12
        /// but "12.5" gives the default; a null key throws from ContainsKey.
        /// </summary>
        public static int RetrieveIntegerFromDictionary(string key, Dictionary<string, string> items, int defaultValue)
        {
            if (items == null)
            {
                return defaultValue;
            }

            if (items.ContainsKey(key))
            {
                int returnValue;
                if (int.TryParse(items[key], out returnValue))
                {
                    return returnValue;
                }

                return defaultValue;
            }

            return defaultValue;
        }

        static HelperMethods()
        {
            LicenseManager.Validate(typeof(HelperMethods));
        }
    }
}
