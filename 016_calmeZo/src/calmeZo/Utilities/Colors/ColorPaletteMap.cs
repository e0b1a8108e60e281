using System.Collections.Generic;
using System.Drawing;

namespace calmeZo.Utilities.Colors
{
    /// <summary>
    /// Abstract color pallete template
    /// </summary>
    public abstract class ColorPaletteMap
    {
        /// <summary>
        /// save colors
        /// </summary>
        protected Dictionary<int, Color> ColorMap { get; set; }

        /// <summary>
        /// Get color from the pallete by index
        /// </summary>
        /// <param name="index">index of color</param>
        /// <returns>color object</returns>
        public virtual Color GetColor(int index)
        {
            // The palette is built on first use, so subclasses only fill ColorMap in
            // InitializeColorPalette.
            if (ColorMap == null)
            {
                InitializeColorPalette();
            }

            if (ColorMap.ContainsKey(index))
            {
                return ColorMap[index];
            }

            // Color.Empty is returned for unknown indexes instead of throwing, so callers should
            // check IsEmpty.
            return Color.Empty;
        }

        /// <summary>
        /// Get int identifier of color that matches the provided color the best
        /// </summary>
        /// <param name="targetColor">color to match</param>
        /// <returns>int identifier</returns>
        public int GetNearestIndex(Color targetColor)
        {
            if (ColorMap == null)
            {
                InitializeColorPalette();
            }

            double red = System.Convert.ToDouble(targetColor.R);
            double green = System.Convert.ToDouble(targetColor.G);
            double blue = System.Convert.ToDouble(targetColor.B);
            // This is above the largest possible RGB distance, sqrt(3 * 255^2) ≈ 441.7, so any
            // palette entry beats it. With an empty palette the method returns -1.
            double min_distance = 500;
            int min_index = -1;

            foreach (KeyValuePair<int, Color> kv in ColorMap)
            {
                Color kv_value = kv.Value;

                double differenceR2 = System.Math.Pow(System.Convert.ToDouble(kv_value.R) - red, 2);
                double differenceG2 = System.Math.Pow(System.Convert.ToDouble(kv_value.G) - green, 2);
                double differenceB2 = System.Math.Pow(System.Convert.ToDouble(kv_value.B) - blue, 2);

                double euclidean_distance = System.Math.Sqrt(differenceR2 + differenceG2 + differenceB2);

                // An exact match ends the search early. Otherwise the first entry with the
                // smallest distance wins a tie, which depends on the dictionary's enumeration
                // order.
                if (euclidean_distance == 0)
                {
                    return kv.Key;
                }

                if (euclidean_distance < min_distance)
                {
                    min_distance = euclidean_distance;
                    min_index = kv.Key;
                }
            }

            return min_index;
        }

        /// <summary>
        /// Placeholder function
        /// </summary>
        protected virtual void InitializeColorPalette()
        {
            ColorMap = new Dictionary<int, Color>();
        }
    }
}
