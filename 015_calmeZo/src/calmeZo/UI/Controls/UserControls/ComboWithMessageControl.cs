using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace calmeZo.UI.Controls.UserControls
{
    /// <summary>
    /// The content of DialogFactory.ComboMessageDialog: a message, and below it a label with a
    /// drop-down list of the items. The first item is selected at the start.
    /// </summary>
    public class ComboWithMessageControl : XtraUserControl
    {
        private readonly ComboBox itemsComboBox;

        public ComboWithMessageControl(object[] items, string message, string label)
        {
            var messageLabel = new Label { Text = message, AutoSize = true, MaximumSize = new Size(320, 0), Location = new Point(0, 0) };
            var itemsLabel = new Label { Text = label, AutoSize = true };
            itemsComboBox = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
            itemsComboBox.Items.AddRange(items);
            if (items.Length > 0)
            {
                itemsComboBox.SelectedIndex = 0;
            }
            Controls.Add(messageLabel);
            Controls.Add(itemsLabel);
            Controls.Add(itemsComboBox);
            int top = messageLabel.PreferredHeight + 12;
            itemsLabel.Location = new Point(0, top + 3);
            itemsComboBox.Location = new Point(itemsLabel.PreferredWidth + 6, top);
            itemsComboBox.Width = 320 - itemsComboBox.Left;
            Size = new Size(320, itemsComboBox.Bottom);
        }

        public object Selected => itemsComboBox.SelectedItem;
    }
}
