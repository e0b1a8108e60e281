using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.CompilerServices;

namespace calmeZo.Utilities.Helpers
{
    /// <summary>
    /// Extension lookups that return a default or the nearest lower key instead of throwing on a
    /// missing key.
    /// </summary>
    public static class DictionaryHelpers
    {
        /// <summary>
        /// Retrieve the value from items under specified key or if it's missing, use the supplied default value.
        /// </summary>
        /// <typeparam name="T">The type of the value to return.</typeparam>
        /// <param name="items">The dictionary to process.</param>
        /// <param name="key">The key to retrieve the value for</param>
        /// <param name="defaultValue">The default value TO BE RETURNED, if key does not exist.</param>
        /// <returns></returns>
        /// <remarks>Use this method when normal lastdosebolus or [X] lookup is not applicable
        /// as its value must fall within specific bounds or presence varies from scanner to scanner. </remarks>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static T RetrieveValueFromDictionary<T>(this Dictionary<string, string> items, string key, T defaultValue)
        {
            if (items == null)
            {
                return defaultValue;
            }
            // A null key makes ContainsKey throw; only a null dictionary falls back to the
            // default.
            if (items.ContainsKey(key))
            {
                // Convert receives defaultValue, which also fixes the target type T.
                return items[key].Convert(defaultValue);
            }
            return defaultValue;
        }


        /// <summary>
        /// Retrieve the value from items under specified key or if it's missing, select the highest key value that's lower than the supplied key.
        /// </summary>
        /// <typeparam name="T">The value of the dictionary.</typeparam>
        /// <param name="items">The dictionary to search.</param>
        /// <param name="key">The key to retrieve the value for.</param>
        /// <returns></returns>
        /// <exception cref="ArgumentNullException">items</exception>
        /// <exception cref="ArgumentException">Unable to find key into sparse dictionary.;items</exception>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static T RetrieveValueFromSparseDictionary<T>(this Dictionary<int, T> items, int key)
        {
            if (items == null)
            {
                throw new ArgumentNullException(nameof(items));
            }

            // An exact match wins before any search for a lower key.
            if (items.ContainsKey(key))
            {
                return items[key];
            }

            List<int> keys = items.OrderBy(i => i.Key).Select(i => i.Key).ToList();
            // Throws when every key is greater than the requested one, including an empty
            // dictionary; with keys 5 and 10, asking for 3 throws.
            if (keys.Any(k => k.CompareTo(key) < 0) == false)
            {
                throw new ArgumentException("Unable to find key into sparse dictionary.", nameof(items));
            }

            // Use the highest key value that's lower than what we want.
            int highest = keys.Where(k => k.CompareTo(key) < 0).Max();
            // With keys 5, 10 and 20, asking for 15 returns the value under 10.
            return items[highest];
        }
    }
}
