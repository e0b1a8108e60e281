/*
 * Builds a 320-pixel-wide control with the message label on top and an owner-drawn list under it,
 * and sizes the control to end at the list's bottom. The dialog's OK button is only reached
 * through DialogShowing, which must be joined to the dialog's Showing event. Until then, selection
 * changes leave every button as it is.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using calmeZo.UI.Controls.Interfaces;
using DevExpress.XtraEditors;

namespace calmeZo.UI.Controls.UserControls
{
    /// <summary>
    /// The content of DialogFactory.ListBoxDialog: a message above a list whose entries show a title
    /// with its description on a second line. Several entries may be selected; the dialog's OK
    /// button is enabled only while one is.
    /// </summary>
    public class ListBoxInputControl : XtraUserControl
    {
        private readonly ListBox itemsListBox;
        private SimpleButton okButton;

        public ListBoxInputControl(List<IListItemTitleDescription> items, string message)
        {
            var messageLabel = new Label { Text = message, AutoSize = true, MaximumSize = new Size(320, 0), Location = new Point(0, 0) };
            itemsListBox = new ListBox
            {
                SelectionMode = SelectionMode.MultiExtended,
                DrawMode = DrawMode.OwnerDrawFixed,
                IntegralHeight = false,
                Size = new Size(320, 200),
            };
            // Each row is two text lines plus 4 pixels; a 13-pixel font gives 30-pixel rows, so
            // the bold title at Top+2 and the description one line lower both fit.
            itemsListBox.ItemHeight = 2 * itemsListBox.Font.Height + 4;
            itemsListBox.Items.AddRange(items.Cast<object>().ToArray());
            itemsListBox.DrawItem += DrawItem;
            itemsListBox.SelectedIndexChanged += (sender, e) => UpdateOkButton();
            Controls.Add(messageLabel);
            Controls.Add(itemsListBox);
            // The list sits 8 pixels below the label's preferred height, so a wrapped message
            // pushes it down.
            itemsListBox.Location = new Point(0, messageLabel.PreferredHeight + 8);
            Size = new Size(320, itemsListBox.Bottom);
        }

        /// <summary>
        /// Gives back the objects passed in, in the list's order.
        /// </summary>
        public List<IListItemTitleDescription> Selected => itemsListBox.SelectedItems.Cast<IListItemTitleDescription>().ToList();

        /// <summary>Joined to the dialog's Showing event: keeps its OK button and sets it by the selection.</summary>
        public void DialogShowing(object sender, XtraMessageShowingArgs e)
        {
            // With no OK button among the dialog's buttons, okButton stays null and UpdateOkButton
            // does nothing.
            e.Buttons.TryGetValue(DialogResult.OK, out okButton);
            UpdateOkButton();
        }

        private void UpdateOkButton()
        {
            if (okButton != null)
            {
                okButton.Enabled = itemsListBox.SelectedItems.Count > 0;
            }
        }

        private void DrawItem(object sender, DrawItemEventArgs e)
        {
            e.DrawBackground();
            // A negative index has no item, so only the background is drawn.
            if (e.Index < 0)
            {
                return;
            }
            var item = (IListItemTitleDescription)itemsListBox.Items[e.Index];
            int lineHeight = e.Font.Height;
            // The bold font is built for each row drawn and disposed as soon as the title is
            // drawn.
            using (var titleFont = new Font(e.Font, FontStyle.Bold))
            {
                TextRenderer.DrawText(e.Graphics, item.Title, titleFont, new Point(e.Bounds.Left + 2, e.Bounds.Top + 2), e.ForeColor);
            }
            TextRenderer.DrawText(e.Graphics, item.Description, e.Font, new Point(e.Bounds.Left + 2, e.Bounds.Top + 2 + lineHeight), e.ForeColor);
            e.DrawFocusRectangle();
        }
    }
}
