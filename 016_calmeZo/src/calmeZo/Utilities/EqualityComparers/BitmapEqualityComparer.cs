using System.Drawing;

namespace calmeZo.Utilities.EqualityComparers
{
    /// <summary>
    /// Bitmaps count as equal by their content: both null, or the same size with the same colour at
    /// every pixel, any two fully transparent pixels being the same.
    /// </summary>
    public static class BitmapEqualityComparer
    {
        public static bool Equals(Bitmap x, Bitmap y)
        {
            if (ReferenceEquals(x, y)) return true;
            if (x == null || y == null || x.Size != y.Size) return false;
            for (int i = 0; i < x.Width; i++)
            {
                for (int j = 0; j < x.Height; j++)
                {
                    Color px = x.GetPixel(i, j), py = y.GetPixel(i, j);
                    if (px.ToArgb() != py.ToArgb() && (px.A > 0 || py.A > 0)) return false;
                }
            }
            return true;
        }
    }
}
