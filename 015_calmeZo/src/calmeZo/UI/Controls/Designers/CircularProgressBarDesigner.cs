/*
 * Sets design-time defaults for a circular progress bar when it is first dropped onto a form in
 * the Windows Forms designer. The static constructor validates the license once, before the type
 * is first used. InitializeNewComponent lets the base designer apply its own defaults first. It
 * then writes a fixed set of property values through TypeDescriptor, so they pass through the
 * designer's property system and become the component's initial state.
 */
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace calmeZo.UI.Controls.Designers
{
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(Licensing2.LicenseGuard))]
    public class CircularProgressBarDesigner : ControlDesigner
    {
        /// <summary>
        /// Runs once, before the first instance or static member is used. If
        /// LicenseManager.Validate throws, the exception surfaces wrapped in a type initialization
        /// exception, and the designer cannot be created.
        /// </summary>
        static CircularProgressBarDesigner()
        {
            LicenseManager.Validate(typeof(CircularProgressBarDesigner));
        }

        public override void InitializeNewComponent(IDictionary defaultValues)
        {
            // The base call comes first so that the values below overwrite whatever defaults it
            // assigns, rather than being overwritten by them.
            base.InitializeNewComponent(defaultValues);

            // Each block below follows one pattern: look the property up by name, and set it only
            // if it exists, has exactly the expected type, is writable and is browsable. A
            // property that fails any test is skipped silently, so a renamed property or a changed
            // type drops that default without an error.
            PropertyDescriptor prop = TypeDescriptor.GetProperties(this.Component)["Text"];
            if (prop != null && prop.PropertyType == typeof(string) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, string.Empty);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["SecondaryText"];
            if (prop != null && prop.PropertyType == typeof(string) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, string.Empty);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["ForeColor"];
            if (prop != null && prop.PropertyType == typeof(Color) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                // ForeColor gets a fixed RGB colour instead of the colour inherited from the
                // parent.
                prop.SetValue(this.Component, Color.FromArgb(62, 120, 179));
            }

            prop = TypeDescriptor.GetProperties(this.Component)["TertiaryText"];
            if (prop != null && prop.PropertyType == typeof(string) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, string.Empty);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["Value"];
            if (prop != null && prop.PropertyType == typeof(int) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, 0);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["Minimum"];
            if (prop != null && prop.PropertyType == typeof(int) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, 0);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["ProgressWidth"];
            if (prop != null && prop.PropertyType == typeof(int) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, 0);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["ProgressColor"];
            if (prop != null && prop.PropertyType == typeof(int) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                // ProgressColor and StrokeColor are set to 1 and 2 only when their property type
                // is int. With any other type, these two blocks do nothing.
                prop.SetValue(this.Component, 1);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["StrokeColor"];
            if (prop != null && prop.PropertyType == typeof(int) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, 2);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["Style"];
            if (prop != null && prop.PropertyType == typeof(ProgressBarStyle) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                // Marquee is the standard WinForms style for indeterminate progress, so a new bar
                // starts in that style rather than showing Value.
                prop.SetValue(this.Component, ProgressBarStyle.Marquee);
            }

            prop = TypeDescriptor.GetProperties(this.Component)["MinimumSize"];
            if (prop != null && prop.PropertyType == typeof(Size) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                // MinimumSize, Size and MaximumSize all become 24x24, which pins the control to
                // that size on the design surface. This matches the Px20 size that
                // CircularProgressBarWithCheckMarks applies in its own constructor.
                prop.SetValue(this.Component, new Size(24, 24));
            }

            prop = TypeDescriptor.GetProperties(this.Component)["Size"];
            if (prop != null && prop.PropertyType == typeof(Size) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, new Size(24, 24));
            }

            prop = TypeDescriptor.GetProperties(this.Component)["MaximumSize"];
            if (prop != null && prop.PropertyType == typeof(Size) && !prop.IsReadOnly && prop.IsBrowsable)
            {
                prop.SetValue(this.Component, new Size(24, 24));
            }
        }
    }
}
