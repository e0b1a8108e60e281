using System.Drawing;

namespace calmeZo.Utilities.Extensions.SystemGraphics
{
	/// <summary>
	/// Wrappers that skip drawing instead of passing NaN or infinite values to GDI+.
	/// </summary>
	public static class GraphicsExtensions
	{
		public static void DrawSafeRectangle(this Graphics g, Pen pen, float x, float y, float width, float height)
        {
            // The first matching guard returns, and nothing is drawn.
            switch (true)
            {
                case var _ when float.IsNaN(x):
                case var _ when float.IsInfinity(x):
                case var _ when float.IsNaN(y):
                case var _ when float.IsInfinity(y):
                case var _ when float.IsNaN(width):
                case var _ when float.IsInfinity(width):
                case var _ when float.IsNaN(height):
                case var _ when float.IsInfinity(height):
                case var _ when float.IsNaN(pen.Width):
                case var _ when float.IsInfinity(pen.Width):
                    return;
            }

            // Only NaN and infinite values are filtered out. Negative or zero sizes still reach
            // DrawRectangle.
            g.DrawRectangle(pen, x, y, width, height);
        }

        public static void DrawSafeRectangle(this Graphics g, Pen pen, Rectangle rectangle)
        {
            DrawSafeRectangle(g, pen, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height);
        }

        public static void DrawSafeRectangle(this Graphics g, Pen pen, RectangleF rectangle)
        {
            DrawSafeRectangle(g, pen, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height);
        }

        public static void DrawSafeEllipse(this Graphics g, Pen pen, float x, float y, float width, float height)
        {
            switch (true)
            {
                // The null check comes first, so pen.Width is never read on a null pen.
                case var _ when pen == null:
                case var _ when float.IsNaN(pen.Width):
                case var _ when float.IsInfinity(pen.Width):
                case var _ when float.IsNaN(x):
                case var _ when float.IsInfinity(x):
                case var _ when float.IsNaN(y):
                case var _ when float.IsInfinity(y):
                case var _ when float.IsNaN(width):
                case var _ when float.IsInfinity(width):
                case var _ when float.IsNaN(height):
                case var _ when float.IsInfinity(height):
                    return;
            }

            g.DrawEllipse(pen, x, y, width, height);
        }

        public static void DrawSafeEllipse(this Graphics g, Pen pen, Rectangle rect)
        {
            DrawSafeEllipse(g, pen, rect.X, rect.Y, rect.Width, rect.Height);
        }

        public static void DrawSafeEllipse(this Graphics g, Pen pen, RectangleF rect)
        {
            DrawSafeEllipse(g, pen, rect.X, rect.Y, rect.Width, rect.Height);
        }

        /// <summary>
        ///     Draws a line after validating the line can be drawn.
        /// </summary>
        /// <param name="g">
        ///     <see cref="Graphics" />
        /// </param>
        /// <param name="pen">
        ///     <see cref="Pen" />
        /// </param>
        /// <param name="pt1">
        ///     <see cref="PointF" />
        /// </param>
        /// <param name="pt2">
        ///     <see cref="PointF" />
        /// </param>
        public static void DrawSafeLine(this Graphics g, Pen pen, PointF pt1, PointF pt2)
        {
            switch (true)
            {
                // The null check must stay ahead of the pen.Width checks.
                case var _ when pen == null:
                case var _ when double.IsNaN(pen.Width):
                case var _ when double.IsInfinity(pen.Width):
                case var _ when !pt1.IsValid():
                case var _ when !pt2.IsValid():
                    return;
            }

            g.DrawLine(pen, pt1, pt2);
        }

        /// <summary>
        ///     Draws a line after validating the line can be drawn.
        /// </summary>
        /// <param name="g">
        ///     <see cref="Graphics" />
        /// </param>
        /// <param name="pen">
        ///     <see cref="Pen" />
        /// </param>
        /// <param name="pt1X">
        ///     <see cref="float" />
        /// </param>
        /// <param name="pt1Y">
        ///     <see cref="float" />
        /// </param>
        /// <param name="pt2X">
        ///     <see cref="float" />
        /// </param>
        /// <param name="pt2Y">
        ///     <see cref="float" />
        /// </param>
        public static void DrawSafeLine(
            this Graphics g,
            Pen pen,
            float pt1X,
            float pt1Y,
            float pt2X,
            float pt2Y)
        {
            DrawSafeLine(g, pen, new PointF(pt1X, pt1Y), new PointF(pt2X, pt2Y));
        }

        /// <summary>
        ///     Draws a polygon after validating the polygon can be drawn.
        /// </summary>
        /// <param name="g">
        ///     <see cref="Graphics"/>
        /// </param>
        /// <param name="pen">
        ///     <see cref="Pen"/>
        /// </param>
        /// <param name="pts">
        ///     Array of <see cref="PointF"/>
        /// </param>
        public static void DrawSafePolygon(this Graphics g, Pen pen, PointF[] pts)
        {
            switch (true)
            {
                case var _ when pen == null:
                case var _ when double.IsNaN(pen.Width):
                case var _ when double.IsInfinity(pen.Width):
                case var _ when pts == null:
                    return;
            }

            // A single bad point skips the whole polygon.
            foreach (var pt in pts)
            {
                if (!pt.IsValid())
                    return;
            }

            g.DrawPolygon(pen, pts);
        }
    }
}
