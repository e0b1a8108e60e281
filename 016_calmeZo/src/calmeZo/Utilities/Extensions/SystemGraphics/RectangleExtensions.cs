/*
 * Treats an integer rectangle as usable only when both sides are at least one, whatever its
 * position.
 */
using System.Drawing;

namespace calmeZo.Utilities.Extensions.SystemGraphics
{
    public static class RectangleExtensions
    {
        public static bool IsValid(this Rectangle rect)
        {
            return rect.Width >= 1 && rect.Height >= 1;
        }
    }
}
