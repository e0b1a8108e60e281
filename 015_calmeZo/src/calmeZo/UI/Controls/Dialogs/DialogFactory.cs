/*
 * Static helpers that each wrap a content control in a DevExpress XtraDialog, show it, and turn
 * the returned DialogResult into a value read back from the control after it has closed. Most of
 * the helpers build XtraDialogArgs themselves so they can attach a handler to the Showing event
 * before the dialog opens; the combo helper uses the simpler Show overload instead. Cancelling
 * gives null from the combo and input helpers and an empty list from the list helper. The
 * file-selector helper returns nothing.
 */
using DevExpress.XtraEditors;
using calmeZo.UI.Controls.Buttons;
using calmeZo.UI.Controls.Forms;
using calmeZo.UI.Controls.Interfaces;
using calmeZo.UI.Controls.UserControls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace calmeZo.UI.Controls.Dialogs
{
    public static class DialogFactory
    {

        /// <summary>
        /// displays a "<paramref name="message"/> <Combobox with <paramref name="items"/>> <label>" Dialog
        /// </summary>
        /// <param name="items">items in combobox</param>
        /// <param name="message">first message/description in the dialog</param>
        /// <param name="label"> label right next to the combobox</param>
        public static object ComboMessageDialog(object[] items, string message, string label, string title)
        {
            ComboWithMessageControl _comboControl;
            _comboControl = new ComboWithMessageControl(items, message, label);
            // Any result other than OK gives null, including closing the window, so a caller
            // cannot tell a cancel from a null selection.
            if (XtraDialog.Show(_comboControl, title, MessageBoxButtons.OKCancel) == DialogResult.OK)
                return _comboControl.Selected;
            else
                return null;
        }

        /// <summary>
        /// displays input dialog. currently only one control used.
        /// </summary>
        /// <param name="message">description</param>
        /// <param name="title">dialog title</param>
        /// <param name="initialValue">initial value in input box</param>
        /// <param name="disableOkWhenEmpty"> if set true then the OK buttton is disabled when the input box is empty, and
        /// enabled when there is some text</param>
        public static string InputBox(string message, string title = "", string initialValue = "", bool disableOkWhenEmpty = false)
        {
            InputControl _inputBoxControl;
            _inputBoxControl = new InputControl(message, initialValue, disableOkWhenEmpty);
            // The casts pick the constructor overload for the two null arguments, a default
            // look-and-feel and no owner window, and the array restricts the dialog to OK and
            // Cancel.
            XtraDialogArgs _dlgArgs = new XtraDialogArgs((DevExpress.LookAndFeel.UserLookAndFeel)null,
                (System.Windows.Forms.IWin32Window)null,
                _inputBoxControl,
                title,
                new DialogResult[]
                {
                    DialogResult.OK, DialogResult.Cancel
                });
            // The subscription has to come before Show, because Showing is raised while Show opens
            // the dialog and a later subscription would miss it.
            _dlgArgs.Showing += _inputBoxControl.OnXtraDialogFormShowing;

            if (XtraDialog.Show(_dlgArgs) == DialogResult.OK)
                return _inputBoxControl.InputText;

            else
                return null;
        }

        /// <summary>
        /// Shows a list dialog with OK and Cancel. It returns the control's Selected list on OK and
        /// a new empty list on every other result, never null from this method itself.
        /// </summary>
        public static List<IListItemTitleDescription> ListBoxDialog(List<IListItemTitleDescription> items,
            string message,
        string title)
        {
            ListBoxInputControl _listBoxControl;
            _listBoxControl = new ListBoxInputControl(items, message);
            XtraDialogArgs _dlgArgs = new XtraDialogArgs((DevExpress.LookAndFeel.UserLookAndFeel)null,
                (System.Windows.Forms.IWin32Window)null, _listBoxControl, title, new DialogResult[]
                {
                    DialogResult.OK, DialogResult.Cancel
                });
            _dlgArgs.Showing += _listBoxControl.DialogShowing;

            if (XtraDialog.Show(_dlgArgs) == DialogResult.OK)
            {
                return _listBoxControl.Selected;
            }
            return new List<IListItemTitleDescription>();
        }


        /// <summary>
        /// Shows a file selector with a metric or imperial choice and returns nothing, so the
        /// effect of confirming must come through the okButtonAction and helpButtonAction handed to
        /// the FileSelectorWithUnits control.
        /// </summary>
        public static void FileNameUnitsDialog(
            string title,
            string fileNameLabel,
            string metricString,
            string imperialString,
            string unitsString,
            bool defaultMetric,
            string fileFilter,
            string initialFileName,
            FileSelectorWithUnits.FileSelectorAction okButtonAction,
            Action helpButtonAction = null)
        {
            FileSelectorWithUnits _formControl = new FileSelectorWithUnits(fileNameLabel,
            metricString,
            imperialString,
            unitsString,
            defaultMetric,
            fileFilter,
            initialFileName,
            okButtonAction,
            helpButtonAction);
            XtraDialogArgs _dlgArgs = new XtraDialogArgs((DevExpress.LookAndFeel.UserLookAndFeel)null,
                (System.Windows.Forms.IWin32Window)null, _formControl, title, new DialogResult[]
                {
                    DialogResult.OK, DialogResult.Cancel
                });
            _dlgArgs.Showing += _formControl.DialogShowing;
            // The DialogResult from Show is discarded here.
            XtraDialog.Show(_dlgArgs);
        }

        /// <summary>
        /// Shows a message with a checkbox and caller-defined buttons, in the order given. For
        /// example, customButtons of (Yes, "Save") and (No, "Discard") give two buttons labelled
        /// Save and Discard. Clicking Discard returns (No, checkbox state).
        /// </summary>
        public static (DialogResult button, bool checkboxChecked) CheckBoxInputDialog(string title, string messageText, string checkboxText, bool checkboxChecked,
            (DialogResult button, string name)[] customButtons)
        {
            CheckboxInputControl _checkBoxControl;
            XtraDialogArgs _dlgArgs;
            _checkBoxControl = new CheckboxInputControl(messageText, checkboxText, checkboxChecked);
            _dlgArgs = new XtraDialogArgs((DevExpress.LookAndFeel.UserLookAndFeel)null, (System.Windows.Forms.IWin32Window)null, _checkBoxControl, title, customButtons.Select(e => e.button).ToArray());
            // The dialog only knows the buttons by DialogResult, so their captions are replaced
            // while it is opening, by looking up each button by its DialogResult.
            _dlgArgs.Showing += (sender, e) =>
            {                
                foreach ((DialogResult button, string name) in customButtons)
                {
                    e.Buttons[button].Text = name;
                }                             
            };
            // C# evaluates tuple elements left to right, so Checked is read after Show returns and
            // reflects what the user left ticked, whichever button closed the dialog.
            return (XtraDialog.Show(_dlgArgs), _checkBoxControl.Checked);
        }
    }
}
