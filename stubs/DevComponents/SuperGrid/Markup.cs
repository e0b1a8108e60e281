// Stand-in for the DevComponents library, written from its callers: the text-markup of the SuperGrid text
// rows (<b>, <font ...>, <div ...>, <br/>, <a href="...">), where the row enables it: drawn as plain text,
// with links underlined and clickable.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.SuperGrid
{
    internal static class Markup
    {
        private static readonly Regex Tag = new Regex(@"<(/?)(\w+)([^>]*)>", RegexOptions.Compiled);
        private static readonly Regex Href = new Regex(@"href\s*=\s*""([^""]*)""", RegexOptions.Compiled | RegexOptions.IgnoreCase);

        /// <summary>The text without its tags; line breaks as \n.</summary>
        internal static string Plain(string markup)
        {
            var s = Regex.Replace(markup ?? "", @"<br\s*/?>", "\n", RegexOptions.IgnoreCase);
            return Tag.Replace(s, "").Replace("\r\n", "\n").Trim('\n');
        }

        /// <summary>Draws the text line by line; returns the rectangles of the links with their href.</summary>
        internal static List<Tuple<Rectangle, string>> Draw(Graphics g, string markup, bool enableMarkup, Font font, Rectangle bounds, Color color, int lineHeight)
        {
            var links = new List<Tuple<Rectangle, string>>();
            if (!enableMarkup)
            {
                TextRenderer.DrawText(g, markup, font, bounds, color, TextFormatFlags.Left);
                return links;
            }
            var s = Regex.Replace(markup ?? "", @"<br\s*/?>", "\n", RegexOptions.IgnoreCase).Replace("\r\n", "\n").Trim('\n');
            int y = bounds.Y;
            using (var linkFont = new Font(font, FontStyle.Underline))
            {
                foreach (var line in s.Split('\n'))
                {
                    var parts = new List<Tuple<string, string>>();
                    string href = null;
                    int pos = 0;
                    foreach (Match m in Tag.Matches(line))
                    {
                        if (m.Index > pos) parts.Add(Tuple.Create(line.Substring(pos, m.Index - pos), href));
                        if (m.Groups[2].Value.Equals("a", StringComparison.OrdinalIgnoreCase))
                            href = m.Groups[1].Value == "/" ? null : Href.Match(m.Groups[3].Value).Groups[1].Value;
                        pos = m.Index + m.Length;
                    }
                    if (pos < line.Length) parts.Add(Tuple.Create(line.Substring(pos), href));
                    int x = bounds.X + 2;
                    foreach (var p in parts)
                    {
                        var f = p.Item2 == null ? font : linkFont;
                        var size = TextRenderer.MeasureText(g, p.Item1, f, Size.Empty, TextFormatFlags.NoPadding);
                        var r = new Rectangle(x, y, size.Width, lineHeight);
                        TextRenderer.DrawText(g, p.Item1, f, r, p.Item2 == null ? color : Color.Blue, TextFormatFlags.NoPadding | TextFormatFlags.VerticalCenter);
                        if (p.Item2 != null) links.Add(Tuple.Create(r, p.Item2));
                        x += size.Width;
                    }
                    y += lineHeight;
                }
            }
            return links;
        }
    }
}
