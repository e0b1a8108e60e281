using System.Drawing;

namespace calmeZo.UI.Controls
{
    /// <summary>
    /// The symbols that a viewport hint shows beside its message. The images are not among the
    /// sources: each is a blank placeholder of its size.
    /// </summary>
    public static class symbolType
    {
        public static Bitmap info_24x24 => new Bitmap(24, 24);

        public static Bitmap warning_24x24 => new Bitmap(24, 24);
    }
}
