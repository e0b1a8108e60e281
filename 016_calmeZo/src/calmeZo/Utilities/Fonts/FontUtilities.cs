using System;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;

namespace calmeZo.Utilities.Fonts
{
    public static class FontUtilities
    {
        #region Public Methods

        /// <summary>
        /// Compare two fonts for equality.  This might not be complete
        /// because I just compared the properties that I needed to be
        /// compared.
        /// </summary>
        /// <param name="a">
        /// Font one.
        /// </param>
        /// <param name="b">
        /// Font two.
        /// </param>
        /// <returns>
        /// True if all items are the same, false otherwise.
        /// </returns>
        [SuppressMessage("Style", "IDE0060:Remove unused parameter", Justification = "Compiler directives.")]
        public static bool Equals(Font a, Font b)
        {
            // Neither font may be null; a null a or b throws a NullReferenceException. Comparing
            // the Size and SizeInPoints fields separately means two fonts of the same visual size
            // but different units compare unequal, and Height depends on the screen DPI at the
            // time of the call.
            return a.Strikeout == b.Strikeout
               && a.SizeInPoints == b.SizeInPoints
               && a.SystemFontName == b.SystemFontName
               && a.Height == b.Height
               && a.Size == b.Size
               && string.Equals(a.FontFamily.Name, b.FontFamily.Name)
               && a.Style == b.Style
               && a.Underline == b.Underline
               && a.Bold == b.Bold
               && a.GdiCharSet == b.GdiCharSet
               && a.GdiVerticalFont == b.GdiVerticalFont
               && a.IsSystemFont == b.IsSystemFont
               && a.Italic == b.Italic
               && a.Name == b.Name
               ;
        }

        #endregion Public Methods
    }
}
