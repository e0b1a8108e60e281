/*
 * Drives the program's dialogs with a Windows Forms timer that is started before the dialog is
 * shown. A modal dialog runs its own message loop, so the timer's ticks arrive while show is still
 * blocked. Each tick finds the topmost modal form and runs the test's action on it, until the
 * action closes the dialog and show returns. Find searches a form's controls recursively, and
 * Press clicks a button found by its text.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using calmeZo.UI.Controls.Dialogs;
using calmeZo.UI.Controls.Modules;
using calmeZo.UI.Controls.ProgressBars;
using Xunit;

namespace Tests.UI
{
    /// <summary>
    /// The program's dialogs, each driven without a human: a timer running inside the dialog's own
    /// modal loop finds the open dialog and presses its buttons.
    /// </summary>
    public class DialogTests
    {
        /// <summary>Runs act on each open dialog (the last form opened) until it closes, then returns show's value.</summary>
        private static T Drive<T>(Func<T> show, Action<Form> act)
        {
            // A Windows Forms timer ticks on the UI thread, here every 100 ms, through whatever
            // message loop is running.
            var timer = new Timer { Interval = 100 };
            int ticks = 0;
            timer.Tick += (sender, e) =>
            {
                // Until the dialog is open there is no modal form, and the tick does nothing.
                Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal);
                if (dialog == null) return;
                // Stop after a few tries so a dialog that will not close fails the test.
                if (++ticks > 20) { timer.Stop(); dialog.Dispose(); return; }
                // The action runs again on each tick while the dialog stays open, so a dialog that
                // needs several presses gets them on successive ticks. After 20 such ticks, about
                // two seconds, the dialog is disposed instead.
                act(dialog);
            };
            timer.Start();
            try { return show(); }
            finally { timer.Dispose(); }
        }

        /// <summary>
        /// Checks each child in order and returns the child itself when it matches, otherwise the
        /// first match inside it; the result is null when nothing matches.
        /// </summary>
        private static Control Find(Control parent, Func<Control, bool> match) =>
            parent.Controls.Cast<Control>().Select(c => match(c) ? c : Find(c, match)).FirstOrDefault(c => c != null);

        /// <summary>
        /// If no button has that text, the cast yields null and PerformClick throws.
        /// </summary>
        private static void Press(Form dialog, string text) => ((Button)Find(dialog, c => c is Button && c.Text == text)).PerformClick();

        [Fact]
        public void YesNoCancelReturnsTheButtonPressed()
        {
            // The No button is found by its text from the shared Dialogs resources.
            CustomActionResult result = Drive(() => CustomMessageBox.ShowYesNoCancel(null, "Title", "Message", MessageType.Question),
                dialog => Press(dialog, calmeZo.GlobalResources.Localizable.Dialogs.str_No));

            Assert.True(result.CloseDialog);
            Assert.Equal(ButtonPressed.No, result.Result);
        }

        [Fact]
        public void ClosingTheWindowRunsTheCloseAction()
        {
            // Closing the window instead of pressing a button gives ButtonPressed.Close.
            CustomActionResult result = Drive(() => CustomMessageBox.ShowOk(null, "Title", "Message", MessageType.Info),
                dialog => dialog.Close());

            Assert.Equal(ButtonPressed.Close, result.Result);
        }

        [Fact]
        public void AnActionThatDoesNotCloseKeepsTheDialogOpen()
        {
            int presses = 0;
            Func<CustomActionResult> browse = () => { presses++; return new CustomActionResult(false, ButtonPressed.Cancel); };

            CustomActionResult result = Drive(() => CustomMessageBox.ShowCustomButtonAndCancel(null, "Title", "Message", "Browse", browse),
                dialog => Press(dialog, presses < 2 ? "Browse" : calmeZo.GlobalResources.Localizable.Dialogs.str_Cancel));

            Assert.Equal(2, presses);
            Assert.True(result.CloseDialog);
            Assert.Equal(ButtonPressed.Cancel, result.Result);
        }

        [Fact]
        public void InputBoxReturnsTheTextOnOkAndNullOnCancel()
        {
            bool okWasEnabled = true;
            // The OK button's state is read before any text is typed, while the initial text is
            // still empty.
            string accepted = Drive(() => DialogFactory.InputBox("Name?", "Title", "", disableOkWhenEmpty: true), dialog =>
            {
                var ok = (Button)Find(dialog, c => c is Button b && b.DialogResult == DialogResult.OK);
                okWasEnabled = ok.Enabled;
                Find(dialog, c => c is TextBox).Text = "Plane 7";
                ok.PerformClick();
            });
            // Cancelling gives null even though the box started with the text x.
            string cancelled = Drive(() => DialogFactory.InputBox("Name?", "Title", "x"),
                dialog => ((Button)Find(dialog, c => c is Button b && b.DialogResult == DialogResult.Cancel)).PerformClick());

            Assert.False(okWasEnabled);
            Assert.Equal("Plane 7", accepted);
            Assert.Null(cancelled);
        }

        [Fact]
        public void CheckBoxDialogRelabelsItsButtonsAndReturnsTheCheckBox()
        {
            // The pairs relabel the Yes and No buttons as Keep and Drop. Pressing Drop yields No,
            // which is returned together with the checkbox state.
            var result = Drive(() => DialogFactory.CheckBoxInputDialog("Title", "Message", "Remember", false,
                new[] { (DialogResult.Yes, "Keep"), (DialogResult.No, "Drop") }), dialog =>
            {
                ((CheckBox)Find(dialog, c => c is CheckBox)).Checked = true;
                Press(dialog, "Drop");
            });

            Assert.Equal(DialogResult.No, result.button);
            Assert.True(result.checkboxChecked);
        }

        [Fact]
        public void FileUnitsDialogEnablesOkForAnExistingFileAndHandsItToItsAction()
        {
            string file = Path.GetTempFileName();
            var calls = new System.Collections.Generic.List<(string path, bool metric)>();
            bool okWasEnabled = true;
            try
            {
                // The dialog call is wrapped to return 0 because Drive needs a result to return.
                Drive(() =>
                {
                    DialogFactory.FileNameUnitsDialog("Import", "File:", "Metric", "Imperial", "Units:", false, "All|*.*", "",
                        (path, metric) => { calls.Add((path, metric)); return new CustomActionResult(true); });
                    return 0;
                }, dialog =>
                {
                    var ok = (Button)Find(dialog, c => c is Button b && b.DialogResult == DialogResult.OK);
                    okWasEnabled = ok.Enabled;
                    // The path is typed into the DevExpress file field. OK was disabled before
                    // this, and the action is called once with the path and false.
                    Find(dialog, c => c is DevExpress.XtraEditors.ButtonEdit).Text = file;
                    ok.PerformClick();
                });
            }
            finally { File.Delete(file); }

            Assert.False(okWasEnabled);
            Assert.Equal(new[] { (file, false) }, calls);
        }

        [Fact]
        public void ProgressBarShowsAnIconOnlyOnceFinished()
        {
            // There is no modal loop here: the form is shown directly, and the test sets the
            // status itself, taking the bar's first child as its icon.
            using (var form = new Form())
            using (var bar = new CircularProgressBarWithCheckMarks())
            {
                form.Controls.Add(bar);
                form.Show();
                var icon = (PictureBox)bar.Controls[0];
                bar.Status = CircularProgressBarStatus.Fail;
                bool failShown = icon.Visible && icon.Image != null;
                bar.Status = CircularProgressBarStatus.InProgress;

                Assert.True(failShown);
                Assert.False(icon.Visible);
            }
        }
    }
}
