/*
 * Builds two licensing dialogs on top of the shared dialog helpers. ReadOnlyAegisDialog offers
 * read-only use without a licence and returns the pressed button's DialogResult with a bool from
 * its checkbox. LicensesExpiredInLicensingFormDialog tells the user that licences have expired and
 * offers only Retry.
 */
using Localizable = calmeZo.GlobalResources.Localizable;
using calmeZo.UI.Controls.Buttons;
using calmeZo.UI.Controls.Dialogs;
using calmeZo.UI.Controls.Modules;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace calmeZo.Aegis.UI.Dialogs
{
    public static class AegisDialogFactory
    {
        /// <summary>
        /// Continue maps to DialogResult.Ignore and Exit to Abort, so a caller must test for Ignore
        /// to go on read-only. The checkbox asks for the same startup default as the selector's
        /// first button and is passed false.
        /// </summary>
        public static (DialogResult, bool) ReadOnlyAegisDialog()
        {
            return DialogFactory.CheckBoxInputDialog(
                Localizable.Dialogs.str_calmeZoLicensing,
                Localizable.Dialogs.str_AegisIsAbleToProceedWithoutALicenseInALimitedCapacity +
                    Environment.NewLine +
                    Localizable.Dialogs.str_DoYouWantToContinueWithReadOnlyAegis,
                Localizable.Dialogs.str_ReadOnlyAutomaticallyOnStartup,
                false,
                new[] {
                (DialogResult.Cancel, Localizable.Dialogs.str_Cancel),
                (DialogResult.Ignore, Localizable.Dialogs.str_Continue),
                (DialogResult.Abort, Localizable.Dialogs.str_Exit)
                });
        }

        /// <summary>
        /// The single Retry button is also passed as the default button, and closing the box goes
        /// through CloseFunction.
        /// </summary>
        public static void LicensesExpiredInLicensingFormDialog(IWin32Window parent)
        {
            var buttons = new List<CustomButtonDefinition>()
            {
                new CustomButtonDefinition(Localizable.Dialogs.str_Retry, CustomMessageBox.RetryFunction()),
            };

            CustomMessageBox.Show(
                    parent,
                    Localizable.Dialogs.str_Warning,
                    Localizable.Dialogs.str_LicensesHaveExpiredAegisNeedsToRenewYourLicensesBeforeContinuing,
                    MessageType.Info,
                    buttons,
                    CustomMessageBox.CloseFunction(),
                    null,
                    buttons[0],
                    true,
                    FormStartPosition.CenterParent
            );
        }
    }
}
