using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace calmeZo.Utilities.Colors
{
    /// <summary>
    /// Hands out distinct colours, going round the hue wheel in steps of 30 degrees (full saturation
    /// and value): one shared wheel for <see cref="GetNextColor"/>, and one a ColorWheel object for
    /// <see cref="GetNextNonStaticColor"/>.
    /// </summary>
    public class ColorWheel
    {
        private const int Steps = 12;
        private static readonly object SyncRoot = new object();
        private static readonly ColorWheel Shared = new ColorWheel();
        private int _position;

        public static Color GetNextColor()
        {
            lock (SyncRoot)
            {
                return Shared.GetNextNonStaticColor(null);
            }
        }

        /// <summary>
        /// This wheel's next colour that is not among <paramref name="colorsToExclude"/> (compared by
        /// ARGB); when the whole wheel is excluded, its next colour.
        /// </summary>
        public Color GetNextNonStaticColor(IEnumerable<Color> colorsToExclude)
        {
            var excluded = new HashSet<int>((colorsToExclude ?? Enumerable.Empty<Color>()).Select(c => c.ToArgb()));
            for (int tries = 0; tries < Steps; tries++)
            {
                var color = ColorUtilities.ColorFromHSV(360.0 * (_position++ % Steps) / Steps, 1, 1);
                if (!excluded.Contains(color.ToArgb()))
                    return color;
            }
            return ColorUtilities.ColorFromHSV(360.0 * (_position++ % Steps) / Steps, 1, 1);
        }
    }
}
