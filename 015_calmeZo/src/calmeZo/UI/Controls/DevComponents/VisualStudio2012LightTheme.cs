using global::DevComponents.DotNetBar;

namespace calmeZo.UI.Controls.DevComponents
{
    /// <summary>
    /// The program's default look: the first use of this class sets DotNetBar's Visual Studio
    /// 2012 light style. UseVistaScrollBar tells whether controls keep the system's scroll bars.
    /// </summary>
    public static class VisualStudio2012LightTheme
    {
        static VisualStudio2012LightTheme()
        {
            StyleManager.Style = eStyle.VisualStudio2012Light;
        }

        public static bool UseVistaScrollBar { get; set; }
    }
}
