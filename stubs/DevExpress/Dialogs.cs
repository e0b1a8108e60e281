// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// message boxes and dialogs that show a control above a row of buttons.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public static class XtraMessageBox
    {
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) =>
            MessageBox.Show(text, caption, buttons);
    }

    /// <summary>What a dialog shows: a control, a caption and one button for each result.</summary>
    public class XtraDialogArgs
    {
        /// <summary>
        /// lookAndFeel, allowHtmlText and beepSound are ignored in this stub; DevExpress applies
        /// the skin, HTML text formatting and system sound they name.
        /// </summary>
        public XtraDialogArgs(UserLookAndFeel lookAndFeel, IWin32Window owner, Control content, string caption, DialogResult[] buttons,
            int defaultButtonIndex = 0, DefaultBoolean allowHtmlText = DefaultBoolean.Default, MessageBeepSound beepSound = MessageBeepSound.None)
        {
            Owner = owner;
            Content = content;
            Caption = caption;
            Buttons = buttons;
            DefaultButtonIndex = defaultButtonIndex;
        }

        public IWin32Window Owner { get; }
        public Control Content { get; }
        public string Caption { get; }
        public DialogResult[] Buttons { get; }
        public int DefaultButtonIndex { get; }

        /// <summary>Raised once the dialog's form and buttons exist, before it opens.</summary>
        public event EventHandler<XtraMessageShowingArgs> Showing;

        internal void OnShowing(XtraMessageShowingArgs e) => Showing?.Invoke(this, e);
    }

    public class XtraMessageShowingArgs : EventArgs
    {
        internal XtraMessageShowingArgs(Form form, Dictionary<DialogResult, SimpleButton> buttons)
        {
            Form = form;
            Buttons = buttons;
        }

        public Form Form { get; }
        public Dictionary<DialogResult, SimpleButton> Buttons { get; }
    }

    public static class XtraDialog
    {
        public static DialogResult Show(Control content, string caption, MessageBoxButtons buttons) =>
            Show(new XtraDialogArgs(null, null, content, caption, ResultsOf(buttons)));

        public static DialogResult Show(XtraDialogArgs args)
        {
            const int margin = 8;
            var buttons = new Dictionary<DialogResult, SimpleButton>();
            var bar = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 23 + 2 * margin, Padding = new Padding(margin / 2) };
            foreach (DialogResult result in Enumerable.Reverse(args.Buttons))
            {
                // Button text is the enum name here (OK, Yes, Retry), while DevExpress shows
                // localizable captions.
                var button = new SimpleButton { Text = result.ToString(), DialogResult = result, Width = 75, Height = 23 };
                buttons[result] = button;
                bar.Controls.Add(button);
            }
            using (var form = new Form
            {
                Text = args.Caption,
                FormBorderStyle = FormBorderStyle.FixedDialog,
                StartPosition = FormStartPosition.CenterParent,
                MinimizeBox = false,
                MaximizeBox = false,
                ShowInTaskbar = false,
            })
            {
                Control content = args.Content;
                Size size = content.Size;
                form.ClientSize = new Size(Math.Max(size.Width, args.Buttons.Length * 81 + margin) + 2 * margin, size.Height + bar.Height + 2 * margin);
                var host = new Panel { Dock = DockStyle.Fill, Padding = new Padding(margin) };
                content.Dock = DockStyle.Fill;
                host.Controls.Add(content);
                form.Controls.Add(host);
                form.Controls.Add(bar);
                if (args.DefaultButtonIndex >= 0 && args.DefaultButtonIndex < args.Buttons.Length) form.AcceptButton = buttons[args.Buttons[args.DefaultButtonIndex]];
                if (buttons.TryGetValue(DialogResult.Cancel, out SimpleButton cancel)) form.CancelButton = cancel;
                args.OnShowing(new XtraMessageShowingArgs(form, buttons));
                DialogResult answer = form.ShowDialog(args.Owner);
                // The content outlives the dialog: its caller reads the values entered in it.
                host.Controls.Remove(content);
                return answer;
            }
        }

        private static DialogResult[] ResultsOf(MessageBoxButtons buttons)
        {
            switch (buttons)
            {
                case MessageBoxButtons.OKCancel: return new[] { DialogResult.OK, DialogResult.Cancel };
                case MessageBoxButtons.AbortRetryIgnore: return new[] { DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore };
                case MessageBoxButtons.YesNoCancel: return new[] { DialogResult.Yes, DialogResult.No, DialogResult.Cancel };
                case MessageBoxButtons.YesNo: return new[] { DialogResult.Yes, DialogResult.No };
                case MessageBoxButtons.RetryCancel: return new[] { DialogResult.Retry, DialogResult.Cancel };
                default: return new[] { DialogResult.OK };
            }
        }
    }
}
