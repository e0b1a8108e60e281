using System;
using System.ComponentModel;

namespace calmeZo.Utilities.Helpers
{
    public static class ConversionHelpers
    {
        /// <summary>
        /// The text read as a <typeparamref name="T"/> (invariant culture), or
        /// <paramref name="defaultValue"/> where it isn't one.
        /// </summary>
        public static T Convert<T>(this string value, T defaultValue)
        {
            try
            {
                return (T)TypeDescriptor.GetConverter(typeof(T)).ConvertFromInvariantString(value);
            }
            catch (Exception ex) when (ex is NotSupportedException || ex is FormatException || ex is ArgumentException || ex.InnerException is FormatException)
            {
                return defaultValue;
            }
        }
    }
}
