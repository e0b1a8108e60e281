using System.Collections.Generic;
using calmeZo.Utilities.Extensions;

namespace calmeZo.Utilities.EqualityComparers
{
    /// <summary>
    /// Doubles count as equal when they differ by less than the tolerance (as
    /// <see cref="DoubleExtensions.EffectivelyEquals"/>). Such equality is not transitive, so every
    /// value has the same hash code and each lookup compares with Equals.
    /// </summary>
    public class DoubleEqualityComparer : IEqualityComparer<double>
    {
        private readonly double _tolerance;

        public DoubleEqualityComparer(double tolerance)
        {
            _tolerance = tolerance;
        }

        public bool Equals(double x, double y)
        {
            return x.EffectivelyEquals(y, _tolerance);
        }

        public int GetHashCode(double obj)
        {
            return 0;
        }
    }
}
