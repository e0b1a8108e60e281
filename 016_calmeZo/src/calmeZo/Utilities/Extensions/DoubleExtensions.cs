using System;
using System.Linq;

namespace calmeZo.Utilities.Extensions
{
    /// <summary>
    /// Tolerance-based comparisons, for doubles that can't be compared exactly.
    /// </summary>
    public static class DoubleExtensions
    {
        /// <summary>
        /// Determines whether the values are effectively equal.
        /// </summary>
        /// <param name="currentValue">The current value.</param>
        /// <param name="otherValue">The other value.</param>
        /// <param name="precision">The precision.</param>
        /// <returns>
        ///   <c>true</c> if the specified current value nearly equals; otherwise, <c>false</c>.
        /// </returns>
        public static bool EffectivelyEquals(this double currentValue, double otherValue, double precision = .00001)
        {
            // NaN counts as equal to NaN here, unlike the == operator.
            if (Double.IsNaN(currentValue) && Double.IsNaN(otherValue)) return true;
            if (Double.IsNaN(currentValue) || Double.IsNaN(otherValue)) return false;
            // A NaN, infinite or negative precision makes every finite comparison false.
            if (Double.IsNaN(precision) || Double.IsInfinity(precision) || precision < 0.0) return false;
            // Infinities only match the same infinity, because subtracting them would give NaN.
            if (Double.IsPositiveInfinity(currentValue) && Double.IsPositiveInfinity(otherValue)) return true;
            if (Double.IsPositiveInfinity(currentValue) || Double.IsPositiveInfinity(otherValue)) return false;
            if (Double.IsNegativeInfinity(currentValue) || Double.IsNegativeInfinity(otherValue))
            {
                if (Double.IsNegativeInfinity(currentValue) && Double.IsNegativeInfinity(otherValue))
                    return true;
                return false;
            }
            // The test is strict, so a precision of 0 never matches finite values.
            return Math.Abs(currentValue - otherValue) < precision;
        }

		/// <summary>
		/// Returns True if the value is outside the supplied range
		/// of values. The outside boundaries are not inclusive to the range.
		/// </summary>
		/// <param name="value"></param>
		/// <param name="range1"></param>
		/// <param name="range2"></param>
		/// <returns></returns>
		public static bool OutsideRange(this double value, double range1, double range2, double precision = .000001)
        {
            // The range ends may be given in either order.
            double min = Math.Min(range1, range2);
            double max = Math.Max(range1, range2);
            switch (true)
            {
                // A value within precision of a boundary counts as outside, so the boundaries are
                // excluded.
                case var _ when value < min + precision:
                    return true;

                case var _ when value > max - precision:
                    return true;

                default:
                    return false;
            }
        }
        public static bool InsideRange(this double value, double range1, double range2, double precision = .000001)
        {
            double min = Math.Min(range1, range2);
            double max = Math.Max(range1, range2);
            switch (true)
            {
                // Here the tolerance widens the range, so values within precision of a boundary
                // count as inside. Written as a negation so that NaN fails.
                case var _ when !(value > min - precision):
                    return false;

                case var _ when !(value < max + precision):
                    return false;

                default:
                    return true;
            }
        }
    }
}
