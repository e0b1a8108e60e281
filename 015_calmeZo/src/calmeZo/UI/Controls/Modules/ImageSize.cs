/*
 * Two image sizes, 20 and 16 pixels square, with display descriptions.
 */
using System.ComponentModel;

namespace calmeZo.UI.Controls.Modules
{
    public enum ImageSize
    {
        [Description("20x20 Pixels")]
        Px20 = 0,
        [Description("16x16 Pixels")]
        Px16 = 1
    }
}
