using DevComponents.DotNetBar;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Drawing;
using System.Windows.Forms;

namespace calmeZo.Licensing.Common.Extensions
{
    [LicenseProvider(typeof(LicensingCommonCS))]
    public static class ControlModule
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        static ControlModule()
        {
            LicenseManager.Validate(typeof(ControlModule));
        }

        /// <summary>
        /// Set <paramref name="panel"/> Visibility and resize <paramref name="parentForm"/> height
        /// 
        /// Original code: https://stackoverflow.com/a/1670261
        /// </summary>
        /// <param name="panel"></param>
        /// <param name="parentForm"></param>
        /// <param name="visible"></param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetVisibilityAndParentFormHeight(this PanelEx panel, Form parentForm, bool visible)
        {
            int height = default;
            Size clientSize = default;

            // The old state is read before the change, so a repeated call with the same value
            // leaves the form size alone.
            var isOriginalVisible = panel.Visible;
            panel.Visible = visible;

            // A form with this name gets the panel toggled but never resized.
            if (parentForm?.Name == "SuspendForm")
            {
                return;
            }

            if (isOriginalVisible == visible || parentForm == null)
            {
                return;
            }

            clientSize = parentForm.ClientSize;

            height = clientSize.Height;
            // in case Visible then TRUE/(1) then go for 
            // ELSE reset height by ( * -1 )
            height += panel.Visible ? panel.Height : panel.Height * -1;

            // Only the client height changes. The width is kept, and the window frame adjusts
            // around the new client area.
            parentForm.ClientSize = new Size(clientSize.Width, height);
        }
    }
}
