using System.Drawing;

namespace calmeZo.Utilities.EqualityComparers
{
    /// <summary>
    /// Bitmaps count as equal by their content: both null, or the same size with the same colour at
    /// every pixel.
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
                    if (x.GetPixel(i, j).ToArgb() != y.GetPixel(i, j).ToArgb()) return false;
                }
            }
            return true;
        }
    }
}
