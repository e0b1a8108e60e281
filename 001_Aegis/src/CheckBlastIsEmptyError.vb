' Guards a blast operation: when the given blast has no charges, it shows an info message with
' just a Close button over the form, then closes that form.
Imports calmeZo.UI.Controls.Buttons
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports UUBase.Common.Core

Friend Module CheckBlastIsEmptyError

    Public Sub CheckBlastIsEmptyWithError(ByVal frm As System.Windows.Forms.Form, ByVal bl As UUBase.Common.Core.Blast)
        ' A blast with charges passes through with no message and no effect on the form.
        If bl.IsEmpty Then
            Dim btns As New List(Of calmeZo.UI.Controls.Buttons.CustomButtonDefinition) From {
                CustomMessageBox.CloseButton()
            }
            CustomMessageBox.Show(frm, frm.Text, My.Resources.UI_Strings.str_TheSelectedBlastDoesNotContainAnyChargesEmptyBlastOperationCanNotBeExecutedOnThisBlast, MessageType.Info, btns, CustomMessageBox.CloseFunction(), Nothing, Nothing, False, FormStartPosition.CenterParent)
            frm.Close()
        End If

    End Sub


End Module
