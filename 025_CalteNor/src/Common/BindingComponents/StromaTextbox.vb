' Extends a text box with keyboard, paste and focus handling that callers customize by assigning
' handler objects. Typed characters and pastes go to the assigned handler, which can veto them.
' Escape reverts the last edit and Enter triggers form-wide validation. Entering the box selects
' all its text.
Imports System.ComponentModel.Design
Imports System.ComponentModel

Namespace Common.BindingComponents

    Partial Public Class StromaTextbox
        Implements INotifyPropertyChanged

#Region "Binding"

        Const WM_PASTE As Integer = &H302

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property KeyPressEventHandler As IKeyPressEvent
        Public Property PasteEventHandler As IPasteEvent
        Public Property ValidatingEventHandler As IDoubleValidatingEvent
        ''' <summary>
        ''' True only while an Enter press runs form validation, so validating code can tell that
        ''' case apart.
        ''' </summary>
        Protected Property IsValidationByEnterForced As Boolean

#End Region

#Region "OnKeyPress"

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If e.KeyChar = ChrW(Keys.Escape) Then
                Call ResetTextBox()
                e.Handled = True
            ElseIf e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = True

                'Alle Validierungen anstossen
                Dim fm As Form = Me.FindForm
                If fm IsNot Nothing Then
                    Me.IsValidationByEnterForced = True
                    fm.Validate()
                    Me.IsValidationByEnterForced = False
                End If
            Else
                If Me.KeyPressEventHandler IsNot Nothing Then
                    ' The handler gets the text before the key applies plus the selection it will
                    ' replace; False marks the key handled, dropping the character.
                    e.Handled = Not Me.KeyPressEventHandler.ValidateCharacter(Me.Text, e.KeyChar, Me.SelectionStart, Me.SelectionLength)
                End If
            End If

            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            If m.Msg = WM_PASTE Then
                ' Passing the message on performs the paste; skipping it discards it.
                If Me.PasteEventHandler Is Nothing OrElse Me.PasteEventHandler.HandlePasteEvent(Me.Text, My.Computer.Clipboard.GetText(), Me.SelectionStart, Me.SelectionLength) = True Then
                    MyBase.WndProc(m)
                End If
            Else
                MyBase.WndProc(m)
            End If
        End Sub

        Protected Sub ResetTextBox()
            If Me.CanUndo Then
                Me.Undo()
                ' Clearing the buffer keeps a second Escape from redoing the edit.
                Me.ClearUndo()
            End If
            Me.SelectAll()
        End Sub

        Private HasFocus As Boolean
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            HasFocus = False
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
            ' No button down means keyboard focus; a click would undo the select-all, so that case
            ' waits for OnMouseUp.
            If System.Windows.Forms.Control.MouseButtons = 0 Then
                Me.SelectAll()
                HasFocus = True
            End If

            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
            If HasFocus Then
                MyBase.OnMouseUp(mevent)
            Else
                ' Only selects all if the first click did not drag a selection.
                If Me.SelectionLength = 0 Then
                    HasFocus = True
                    Me.SelectAll()
                End If
                MyBase.OnMouseUp(mevent)
            End If
        End Sub
#End Region
    End Class

End Namespace
