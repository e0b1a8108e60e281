using System;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Resources;

namespace calmeZo.Utilities.Enumerations
{
    /// <summary>
    /// A <see cref="TypeConverter"/> for localized enumeration types that support standard values along with their localized text.
    /// </summary>
    /// <typeparam name="T">The base type of the enumeration to convert.</typeparam>
    public class LocalizedEnumerationTypeConverter<T>
        : TypeConverter where T : LocalizedEnumeration
    {
        /// <summary>
        /// Returns that standard values supported.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <returns>Returns true.</returns>
        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            // Standard values are offered so property editors show the choices as a drop-down list
            // instead of a free text box.
            return true;
        }

        /// <summary>
        /// Returns that standard values exclusively.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <returns>Returns true.</returns>
        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            // Exclusive means the user may pick only from the listed texts, so ConvertFrom only
            // receives text that one of the values produced.
            return true;
        }

        /// <summary>
        /// Returns the collection of standard values.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <returns>The collection of standard values.</returns>
        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            // The list holds ToString results, which for a LocalizedEnumeration is its
            // LocalizedName, so it matches the text ConvertFrom later looks up.
            var localizedNames = Enumeration.GetAll<T>().Select(val => val.ToString());

            return new StandardValuesCollection(localizedNames.ToArray());
        }

        /// <summary>
        /// Returns whether a conversion from a string can be performed.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <param name="sourceType">The type of the source object.</param>
        /// <returns>Returns true if the <paramref name="sourceType"/> is of the type <see cref="string"/>, otherwise false.</returns>
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            return sourceType == typeof(string);
        }

        /// <summary>
        /// Converts from the string, containing the localized text of the enumeration into
        /// the corresponding enumeration value.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <param name="culture">The culture for the conversion.</param>
        /// <param name="value">The object containing the value, which is expected to be a string with the localized enumeration text.</param>
        /// <returns>The corresponding <typeparamref name="T"/> value if the conversion succeeded.</returns>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            // Anything that is not a string goes to the base converter, which reports it as
            // unsupported.
            var localizedName = value as string;

            // Text matching no value yields null rather than an exception.
            return localizedName != null ? LocalizedEnumeration.FromLocalizedName<T>(localizedName) : base.ConvertFrom(context, culture, value);
        }
    }
}
