/*
 * Carries the outcome of a dialog button or close action: whether the dialog may close and which
 * ButtonPressed value to report. The parameterless constructor leaves CloseDialog false and Result
 * at the enum's default value, which need not be None.
 */
using calmeZo.UI.Controls.Modules;

namespace calmeZo.UI.Controls.Dialogs
{
    public class CustomActionResult
    {
        public CustomActionResult()
        {
        }

        public CustomActionResult(bool closeDialog, ButtonPressed result = ButtonPressed.None)
        {
            _closeDialog = closeDialog;
            _result = result;
        }

        private bool _closeDialog;

        public bool CloseDialog
        {
            get { return _closeDialog; }
            set { _closeDialog = value; }
        }

        private ButtonPressed _result;

        public ButtonPressed Result
        {
            get { return _result; }
            set { _result = value; }
        }
    }
}
