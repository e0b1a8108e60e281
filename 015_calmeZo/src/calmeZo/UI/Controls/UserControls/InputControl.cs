using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace calmeZo.UI.Controls.UserControls
{
    /// <summary>
    /// The content of DialogFactory.InputBox: a message above a text box. With disableOkWhenEmpty,
    /// the dialog's OK button is enabled only while the text box holds some text.
    /// </summary>
    public class InputControl : XtraUserControl
    {
        private readonly Label messageLabel;
        private readonly TextBox inputTextBox;
        private readonly bool disableOkWhenEmpty;
        private SimpleButton okButton;

        public InputControl(string message, string initialValue, bool disableOkWhenEmpty)
        {
            this.disableOkWhenEmpty = disableOkWhenEmpty;
            messageLabel = new Label { Text = message, AutoSize = true, MaximumSize = new Size(320, 0), Location = new Point(0, 0) };
            inputTextBox = new TextBox { Text = initialValue, Width = 320 };
            Controls.Add(messageLabel);
            Controls.Add(inputTextBox);
            inputTextBox.Location = new Point(0, messageLabel.PreferredHeight + 8);
            Size = new Size(320, inputTextBox.Bottom);
            inputTextBox.TextChanged += (sender, e) => UpdateOkButton();
        }

        public string InputText => inputTextBox.Text;

        /// <summary>Joined to the dialog's Showing event: keeps its OK button and sets it by the text.</summary>
        public void OnXtraDialogFormShowing(object sender, XtraMessageShowingArgs e)
        {
            e.Buttons.TryGetValue(DialogResult.OK, out okButton);
            e.Form.Shown += (s, a) => inputTextBox.Focus();
            UpdateOkButton();
        }

        private void UpdateOkButton()
        {
            if (okButton != null && disableOkWhenEmpty)
            {
                okButton.Enabled = inputTextBox.Text.Length > 0;
            }
        }
    }
}
