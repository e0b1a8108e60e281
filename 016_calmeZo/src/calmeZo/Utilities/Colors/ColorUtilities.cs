using System;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;

namespace calmeZo.Utilities.Colors
{
    /// <summary>
    /// Utilities for Color objects
    /// </summary>
    public static class ColorUtilities
    {
        /// <summary>
        /// Extrapolates color based on position
        /// e.g. Returns color between start and end color where x is closer to 1 means the color is closer to start color
        /// </summary>
        /// <param name="x">range between 0 and 1</param>
        /// <param name="start_color">Starting color || color when x is 1</param>
        /// <param name="end_color">end color || color when x is 0</param>
        public static Color LinearColorInterpolation(double x, Color start_color, Color end_color)
        {
            // x is clamped to 0..1. x = 1 gives start_color and x = 0 gives end_color.
            x = Math.Min(Math.Max(x, 0), 1);

            Tuple<double, double, double> start = ColorToHSV(start_color);
            Tuple<double, double, double> end = ColorToHSV(end_color);

            // Hue is blended as a plain number and doesn't wrap around 360 degrees.
            double hue = x * start.Item1 + (1 - x) * end.Item1;
            double saturation = x * start.Item2 + (1 - x) * end.Item2;
            double value = x * start.Item3 + (1 - x) * end.Item3;

            return ColorFromHSV(hue, saturation, value);
        }

        /// <summary>
        /// Extracts color information into a tuple hsv value
        /// </summary>
        /// <param name="color">Color to extract</param>
        /// <returns>Tuple of hue, saturation, and value</returns>
        public static Tuple<double, double, double> ColorToHSV(Color color)
        {
            int maximum = Math.Max(color.R, Math.Max(color.G, color.B));
            int minimum = Math.Min(color.R, Math.Min(color.G, color.B));

            double hue = color.GetHue();
            // A black input has maximum 0, so saturation is set to 0 to avoid dividing by zero.
            // Example: (200, 100, 50) gives s = 1 - 50/200 = 0.75 and v = 200/255 ≈ 0.784.
            double saturation = maximum == 0 ? 0 : 1d - 1d * minimum / maximum;
            double value = maximum / 255d;

            return new Tuple<double, double, double>(hue, saturation, value);
        }

        /// <summary>
        /// Gets a color based on hsv values
        /// </summary>
        /// <param name="hue">coordinate in color wheel</param>
        /// <param name="saturation">intensity of color (0-1)</param>
        /// <param name="value">whiteness (0-1)</param>
        /// <returns>Color object</returns>
        public static Color ColorFromHSV(double hue, double saturation, double value)
        {
            // Inputs are clamped so the channel values below stay within 0..255.
            hue = Math.Min(Math.Max(hue, 0), 360);
            saturation = Math.Min(Math.Max(saturation, 0), 1);
            value = Math.Min(Math.Max(value, 0), 1);

            // hi is the 60-degree sector of the hue and f is the position inside it. Hue 360 gives
            // sector 6, which % 6 maps to 0, the same as hue 0. Example: hue 90 gives hi = 1 and f
            // = 0.5.
            int hi = Convert.ToInt32(Math.Floor(hue / 60)) % 6;
            double f = hue / 60 - Math.Floor(hue / 60);

            value = value * 255;
            int v = Convert.ToInt32(value);
            int p = Convert.ToInt32(value * (1 - saturation));
            int q = Convert.ToInt32(value * (1 - f * saturation));
            int t = Convert.ToInt32(value * (1 - (1 - f) * saturation));

            if (hi == 0)
            {
                return Color.FromArgb(255, v, t, p);
            }
            if (hi == 1)
            {
                return Color.FromArgb(255, q, v, p);
            }
            if (hi == 2)
            {
                return Color.FromArgb(255, p, v, t);
            }
            if (hi == 3)
            {
                return Color.FromArgb(255, p, q, v);
            }
            if (hi == 4)
            {
                return Color.FromArgb(255, t, p, v);
            }
            return Color.FromArgb(255, v, p, q);
        }

        /// <summary>
        /// Gets color from colorString
        /// e.g. Color[Red]
        /// E.g. Color[245, 240, 210, 140]
        /// </summary>
        public static Color? ColorFromData(string colorString)
        {
            if (string.IsNullOrEmpty(colorString))
            {
                return null;
            }

            // The prefix test ignores case, but the named-colour regex below is case-sensitive on
            // "Color[".
            if (!colorString.StartsWith("Color[", StringComparison.OrdinalIgnoreCase))
            {
                return null;
            }

            // Accepts an optional double or single quote around a letters-only name, such as
            // Color["Red"].
            Regex regexQute = new Regex("Color\\[\\\"?'?([a-zA-Z]+)'?\\\"?\\]");
            Match match = regexQute.Match(colorString);
            string quote = match.Success ? match.Groups[1].Value : string.Empty;
            string[] names = Enum.GetNames(typeof(KnownColor));
            // Names are compared against KnownColor ignoring case, so "red" resolves to Red.
            string color_name = names.FirstOrDefault(a => String.Compare(a, quote, StringComparison.OrdinalIgnoreCase) == 0);
            if (!string.IsNullOrEmpty(color_name))
            {
                return Color.FromName(color_name);
            }

            Regex regexNumber = new Regex("Color\\[(\\d+),\\s?(\\d+),\\s?(\\d+)\\s?(,\\s?(\\d+))?\\]", RegexOptions.IgnoreCase);
            Match match_number = regexNumber.Match(colorString);
            if (match_number.Success)
            {
                int r = int.Parse(match_number.Groups[1].Value);
                int g = int.Parse(match_number.Groups[2].Value);
                int b = int.Parse(match_number.Groups[3].Value);
                int a = match_number.Groups[5].Success ? int.Parse(match_number.Groups[5].Value) : 255;
                int maxColor = 255;
                if (r > maxColor || g > maxColor || b > maxColor || a > maxColor)
                {
                    return null;
                }

                return Color.FromArgb(a, r, g, b);
            }

            return null;
        }

        /// <summary>
        /// Compares only the ARGB values, so a named colour and an equal FromArgb colour count as
        /// equal, unlike Color's own equality.
        /// </summary>
        public static bool Equals(Color a, Color b)
        {
            return a.ToArgb() == b.ToArgb();
        }
    }
}
