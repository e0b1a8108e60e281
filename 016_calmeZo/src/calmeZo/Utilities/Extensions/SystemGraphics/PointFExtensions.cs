using System.Drawing;

namespace calmeZo.Utilities.Extensions.SystemGraphics
{
    public static class PointFExtensions
    {
        /// <summary>
        ///     Determines whether this <see cref="PointF" /> has valid parameters for drawing.
        /// </summary>
        /// <param name="pt">
        ///  <see cref="PointF"/>
        /// </param>
        /// <param name="maxValue">
        /// Maximum value for the coordinates.
        /// </param>
        /// <returns>
        ///     Boolean value.
        /// </returns>
        public static bool IsValid(this PointF pt, double maxValue = 1000000000.0)
        {
            // Only values above maxValue are rejected. The bound is not applied to negative
            // coordinates.
            switch (true)
            {
                case var _ when double.IsNaN(pt.X):
                case var _ when pt.X > maxValue:
                case var _ when double.IsInfinity(pt.X):
                case var _ when double.IsNaN(pt.Y):
                case var _ when double.IsInfinity(pt.Y):
                case var _ when pt.Y > maxValue:
                    return false;
            }

            return true;
        }

        /// <summary>
        ///     Determines whether this <see cref="PointF" /> is a valid point and also the three points create
        ///     a colinear line.
        /// </summary>
        /// <param name="a">
        ///     The first <see cref="PointF" />
        /// </param>
        /// <param name="b">
        ///     The second <see cref="PointF" />
        /// </param>
        /// <param name="c">
        ///     The third <see cref="PointF" />
        /// </param>
        /// <param name="precision">
        ///     The precision.
        /// </param>
        /// <returns>
        ///     Boolean value.
        /// </returns>
        public static bool IsColinear(this PointF a, PointF b, PointF c, double precision = .0001)
        {
            // An invalid point always makes the result false.
            switch (true)
            {
                case var _ when !IsValid(a):
                case var _ when !IsValid(b):
                case var _ when !IsValid(c):
                    return false;
            }

            // The cross products of AB and AC are compared. They are equal when the three points
            // lie on one line. Example: (0,0), (1,1), (2,2) gives 1*2 against 2*1.
            return ((double)((b.X - a.X) * (c.Y - a.Y))).EffectivelyEquals((c.X - a.X) * (b.Y - a.Y), precision);
        }
    }
}
