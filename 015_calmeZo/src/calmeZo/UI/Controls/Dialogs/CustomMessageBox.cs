#region Usings

using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using calmeZo.UI.Controls.Buttons;
using calmeZo.UI.Controls.Forms;
using calmeZo.UI.Controls.Modules;
using UUBase.Common.files;

using Localizable = calmeZo.GlobalResources.Localizable;

#endregion

namespace calmeZo.UI.Controls.Dialogs
{
    /// <summary>
    /// Wrapper class which provides a static Show() method
    /// for displaying dialog windows customized with any amount of buttons.
    /// </summary>
    public class CustomMessageBox
    {
        /// <summary>
        /// Displays a customizable dialog box with specified parameters.
        /// </summary>
        /// <param name="owner"></param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="icon"></param>
        /// <param name="customButtons"></param>
        /// <param name="closeButtonAction"></param>
        /// <param name="cancelButton"></param>
        /// <param name="initialFocusButton"></param>
        /// <param name="alwaysOnTop"></param>
        /// <param name="startPosition"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult Show(IWin32Window owner,
                                              string dialogTitle,
                                              string dialogMessage,
                                              MessageType icon,
                                              IEnumerable<CustomButtonDefinition> customButtons = null,
                                              Func<CustomActionResult> closeButtonAction = null,
                                              CustomButtonDefinition cancelButton = null,
                                              CustomButtonDefinition initialFocusButton = null,
                                              bool alwaysOnTop = false,
                                              FormStartPosition startPosition = FormStartPosition.CenterParent)
        {
            // The using block disposes the form after ShowDialog returns. Result is read inside
            // the block, before disposal, and that order must be kept.
            using (var form = new DialogBoxForm(dialogTitle, dialogMessage, icon, customButtons, closeButtonAction, cancelButton, initialFocusButton, alwaysOnTop))
            {
                form.StartPosition = startPosition;
                // ShowDialog blocks until the form closes. The returned DialogResult is ignored,
                // and the outcome comes only from form.Result.
                form.ShowDialog(owner);
                // If the window was closed without pressing a button, the value here depends on
                // how DialogBoxForm uses closeButtonAction, which is null unless the caller passes
                // one.
                return form.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of buttons: 'Discard', 'Cancel'.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowDiscardChangesDialog(IWin32Window owner, string dialogTitle)
        {
            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();
            // The message comes from a localized resource. Only the title is supplied by the
            // caller.
            var dialogMessage = Localizable.Dialogs.str_DiscardChanges;

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, MessageType.Error, new[] { DiscardButton(), CancelButton() }, closeFunction, cancelButton: CancelButton(), initialFocusButton: CancelButton(), alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of buttons: 'Save', 'Do not save', 'Cancel'.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowSaveChangesDialog(IWin32Window owner, string dialogTitle, string dialogMessage)
        {
            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, MessageType.Error, new[] { SaveButton(), DoNotSaveButton(), CancelButton() }, closeFunction, cancelButton: CancelButton(), initialFocusButton: SaveButton(), alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of an OK button.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="icon"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowOk(IWin32Window owner, string dialogTitle, string dialogMessage, MessageType icon)
        {
            // button assignment
            var okButton = OkButton();

            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, icon, new[] { okButton }, closeFunction, cancelButton: okButton, initialFocusButton: okButton, alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of yes, no and cancel buttons.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="icon"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowYesNoCancel(IWin32Window owner, string dialogTitle, string dialogMessage, MessageType icon)
        {
            // button assignment
            var yesButton = YesButton();
            var noButton = NoButton();
            var cancelButton = CancelButton();

            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, icon, new[] { yesButton, noButton, cancelButton }, closeFunction, cancelButton: cancelButton, initialFocusButton: yesButton, alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of retry and cancel buttons.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="icon"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowRetryCancel(IWin32Window owner, string dialogTitle, string dialogMessage, MessageType icon)
        {
            // button assignment
            var retryButton = RetryButton();
            var cancelButton = CancelButton();

            // CloseFunction() is passed inline here. The effect is the same as the local variable
            // used in the other presets.
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, icon, new[] { retryButton, cancelButton }, CloseFunction(), cancelButton: cancelButton, initialFocusButton: retryButton, alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of exit button and a button
        /// which attempts to open the file containing the given info.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="fileLocation">Location of the file that will be opened</param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowOkAndOpenFileLocation(IWin32Window owner, string dialogTitle, string dialogMessage, string fileLocation)
        {
            // button assignment
            var openFileLocationButton = OpenFileLocationButton(fileLocation);
            var okButton = OkButton();

            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, MessageType.Info, new[] { openFileLocationButton, okButton }, closeFunction, cancelButton: okButton, initialFocusButton: okButton, alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of cancel button and a button
        /// which attempts to open the file containing the given info.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="fileLocation">Location of the file that will be opened</param>
        /// <param name="customButtonText"></param>
        /// <param name="customButtonFunc"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowCustomButtonAndOpenFileLocationAndCancel(IWin32Window owner, string dialogTitle, string dialogMessage, string fileLocation, string customButtonText, Func<CustomActionResult> customButtonFunc)
        {
            // button assignment
            var cancelButton = CancelButton();
            var openFileLocationButton = OpenFileLocationButton(fileLocation);
            // customButtonFunc is stored as given. A null delegate is not rejected here.
            var customButton = new CustomButtonDefinition(customButtonText, customButtonFunc);

            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, MessageType.Info, new[] { customButton, openFileLocationButton, cancelButton }, closeFunction, cancelButton: cancelButton, initialFocusButton: customButton, alwaysOnTop: false))
            {
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        /// <summary>
        /// Displays a dialog box which consists of a custom button and a cancel button.
        /// </summary>
        /// <param name="owner">Parent window</param>
        /// <param name="dialogTitle"></param>
        /// <param name="dialogMessage"></param>
        /// <param name="customButtonText"></param>
        /// <param name="customButtonFunc"></param>
        /// <param name="icon"></param>
        /// <returns>
        /// The command associated with the button clicked.
        /// </returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomActionResult ShowCustomButtonAndCancel(IWin32Window owner, string dialogTitle, string dialogMessage, string customButtonText, Func<CustomActionResult> customButtonFunc, MessageType icon = MessageType.Error)
        {
            // button assignment
            var cancelButton = CancelButton();
            // customButtonFunc is stored as given. A null delegate is not rejected here.
            var customButton = new CustomButtonDefinition(customButtonText, customButtonFunc);

            // specifying close function and displayed message based on ok / cancel
            Func<CustomActionResult> closeFunction = CloseFunction();

            // customize ok and cancel behaviour based on button pressed
            using (var dialog = new DialogBoxForm(dialogTitle, dialogMessage, icon, new[] { customButton, cancelButton }, closeFunction, cancelButton: cancelButton, initialFocusButton: customButton, alwaysOnTop: false))
            {
                // This is the only preset that switches on owner. With no owner there is no parent
                // to center on, so the dialog is centered on the screen instead.
                dialog.StartPosition = owner == null ? FormStartPosition.CenterScreen : FormStartPosition.CenterParent;
                dialog.ShowDialog(owner);
                return dialog.Result;
            }
        }

        #region -+- Template Identifiers -+-

        /// <summary>
        /// Every template returns a new instance on each call. No definition is shared between
        /// dialogs, so one dialog cannot change a button another dialog uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition CloseButton()
        {
            // This reuses CloseFunction(), so clicking this button and closing the window produce
            // the same result.
            return new CustomButtonDefinition(Localizable.Dialogs.str_Close, CloseFunction());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Func<CustomActionResult> CloseFunction()
        {
            // The title-bar close maps to ButtonPressed.Close, which is distinct from Cancel.
            // Callers checking for "not confirmed" need to handle both.
            return () => new CustomActionResult(true, ButtonPressed.Close);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Func<CustomActionResult> RetryFunction()
        {
            return () => new CustomActionResult(true, ButtonPressed.Retry);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition SaveButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_Save, () => new CustomActionResult(true, ButtonPressed.Save));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition DoNotSaveButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_DoNotSave, () => new CustomActionResult(true, ButtonPressed.DoNotSave));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition OkButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_OK, () => new CustomActionResult(true, ButtonPressed.Ok));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition YesButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_Yes, () => new CustomActionResult(true, ButtonPressed.Yes));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition NoButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_No, () => new CustomActionResult(true, ButtonPressed.No));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition CancelButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_Cancel, () => new CustomActionResult(true, ButtonPressed.Cancel));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition RetryButton()
        {
            // This reuses RetryFunction() rather than an inline lambda, so the button and any
            // other use of RetryFunction() report the same ButtonPressed.Retry.
            return new CustomButtonDefinition(Localizable.Dialogs.str_Retry, RetryFunction());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition DiscardButton()
        {
            return new CustomButtonDefinition(Localizable.Dialogs.str_Discard, () => new CustomActionResult(true, ButtonPressed.Discard));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static CustomButtonDefinition OpenFileLocationButton(string fileLocation)
        {
            return new CustomButtonDefinition(
                                              Localizable.Dialogs.str_Open_File_Location,
                                              () =>
                                              {
                                                  // The captured fileLocation is passed on unchanged.
                                                  // This method does not check it for null or for
                                                  // existence, so such cases are left to
                                                  // Paths.OpenFilePathInExplorer.
                                                  Paths.OpenFilePathInExplorer(fileLocation);
                                                  // Returning CustomActionResult(false) here, unlike
                                                  // every other template, which returns true with a
                                                  // ButtonPressed value. Keep it that way if the
                                                  // dialog relies on that flag to decide whether to
                                                  // close, so that opening the folder keeps the dialog
                                                  // on screen.
                                                  return new CustomActionResult(false);
                                              }
                                             );
        }

        #endregion -+-
    }
}
