using System.Globalization;
using System.Text;

namespace calmeZo.Utilities.Helpers
{
    /// <summary>
    /// The number separators and negative sign of the current culture, and a culture's settings as text for display.
    /// </summary>
    public static class CultureHelper
    {
        public static string GetNumberDecimalSeparator()
        {
            return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
        }

        public static string GetNumberGroupSeparator()
        {
            return CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator;
        }

        public static string GetNegativeSign()
        {
            return CultureInfo.CurrentCulture.NumberFormat.NegativeSign;
        }

        /// <summary>
        /// One line a setting: name, number separators, list separator and date and time patterns.
        /// </summary>
        public static string ListCultureInformation(CultureInfo culture)
        {
            var text = new StringBuilder();
            text.AppendLine($"{culture.Name} ({culture.DisplayName})");
            text.AppendLine($"{nameof(NumberFormatInfo.NumberDecimalSeparator)}: {culture.NumberFormat.NumberDecimalSeparator}");
            text.AppendLine($"{nameof(NumberFormatInfo.NumberGroupSeparator)}: {culture.NumberFormat.NumberGroupSeparator}");
            text.AppendLine($"{nameof(TextInfo.ListSeparator)}: {culture.TextInfo.ListSeparator}");
            text.AppendLine($"{nameof(DateTimeFormatInfo.ShortDatePattern)}: {culture.DateTimeFormat.ShortDatePattern}");
            text.Append($"{nameof(DateTimeFormatInfo.LongTimePattern)}: {culture.DateTimeFormat.LongTimePattern}");
            return text.ToString();
        }
    }
}
