/*
 * Accepts a float rectangle only if both sides reach 0.0001 and its corner passes point
 * validation.
 */
using System.Drawing;

namespace calmeZo.Utilities.Extensions.SystemGraphics
{
    public static class RectangleFExtensions
    {
        public static bool IsValid(this RectangleF rect)
        {
            switch (true)
            {
                case var _ when rect.Width < .0001f:
                case var _ when rect.Height < .0001f:
                    return false;

                default:
                    // Only the top-left corner is tested here, not the far edges.
                    return new PointF(rect.X, rect.Y).IsValid(1000000000.0);
            }
        }
    }
}
