Imports calmeZo.Utilities.Helpers

Namespace Common.BindingComponents
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
Public Class DoubleKeyPressEventHandler
    Implements IKeyPressEvent

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(DoubleKeyPressEventHandler))
    End Sub

    ''' <summary>
    ''' Checks the text as it would look after the keystroke replaces the selection, not the current
    ''' text.
    ''' </summary>
    Public Function ValidateCharacter(ByVal current_text As System.String, ByVal user_input_character As System.Char, ByVal selection_start As System.Int32, ByVal selection_length As System.Int32) As System.Boolean Implements IKeyPressEvent.ValidateCharacter

        Dim neg_sign As System.String = CultureHelper.GetNegativeSign
        Dim original_text As String = Me.GetOriginalText(current_text, user_input_character, selection_start, selection_length)

        ' Control keys such as backspace pass without further checks.
        If Char.IsControl(user_input_character) Then
            Return True
        End If

        If Char.IsDigit(user_input_character) Then
            Return True
        Else
            ' a negative sign is only allowed as the first character of the text:
            If original_text.LastIndexOf(neg_sign) > 0 Then
                ' Any non-digit is refused once a negative sign sits past index 0. Typing a minus
                ' at 0 in "-5" gives "--5" with the sign at index 1, so it is refused.
                Return False
            End If
            ' current negative sign and current user input are the same
            If user_input_character = neg_sign Then
                ' a negative sign is allowed if the cursor is at the start position:
                If selection_start = 0 Then
                    Return True
                End If
            End If
            ' can user input single instance of decimal separator?
            Dim decimal_separator As System.String = CultureHelper.GetNumberDecimalSeparator

            ' original_text already holds the new separator, so a single occurrence means it is
            ' the only one. Typing "." after "1.5" is refused.
            If user_input_character = decimal_separator Then
                If original_text.Length > 1 Then
                    ' 'string.LastIndexOf(S)' returns the index of the LAST occurence of S in string.
                    ' 'string.IndexOf(S)' returns the index of the FIRST occurence of S in string.
                    ' If the two are not equal, there are at least two instances of S in the string:

                    If original_text.IndexOf(decimal_separator) = original_text.LastIndexOf(decimal_separator) Then
                        Return True
                    End If
                Else
                    ' A length of 1 means the separator is the whole text.
                    Return True
                End If
            End If

        End If
        
        Return False   ' default case

    End Function

    Private Function GetOriginalText(ByVal current_text As System.String, ByVal user_input_character As System.Char, _
                                     ByVal selection_start As System.Int32, ByVal selection_length As System.Int32) As System.String
        ' set new text to current text
        Dim new_text As System.String
        new_text = current_text

        ' if there is any character selected, remove it:
        If selection_length > 0 Then
            ' For example, "12" with start 1, length 1 and key "3" becomes "13".
            new_text = current_text.Remove(selection_start, selection_length)
        End If

        ' insert new character into the string:
        Return new_text.Insert(selection_start, user_input_character)

    End Function
End Class
End Namespace
