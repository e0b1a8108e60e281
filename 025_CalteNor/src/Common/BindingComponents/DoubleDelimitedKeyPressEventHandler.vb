Imports calmeZo.Utilities.Helpers
Imports System.Globalization
Imports System

Namespace Common.BindingComponents
''' <summary>
''' Decides, one keystroke at a time, whether a character may enter a box of semicolon-separated
''' numbers; it judges the whole text as it would read after the key, not the key alone.
''' </summary>
Public Class DoubleDelimitedKeyPressEventHandler
    Implements IKeyPressEvent
    Const DELIMITER As Char = ";"c

    Public Overloads Function ValidateCharacter(ByVal current_text As String, ByVal user_input_character As Char, ByVal selection_start As Integer, ByVal selection_length As Integer) As Boolean Implements IKeyPressEvent.ValidateCharacter
        ' Control keys and digits are accepted before the text is examined at all.
        If System.Char.IsControl(user_input_character) Then
            'If the user pressed one of the keys such as delete, space, 
            'backspace etc., then allow it.          
            Return True
        ElseIf Char.IsDigit(user_input_character) = True Then
            'True if the current user input character is a number
            Return True
        End If

        'Check for a delimiter
        Dim user_value As String = GetUserValue(current_text, user_input_character, selection_start, selection_length)
        'now we should have an entire item
        Dim items As String() = user_value.Split(DELIMITER)
        Dim negative_sign As String = CultureHelper.GetNegativeSign
        Dim decimal_point As String = CultureHelper.GetNumberDecimalSeparator()
        Dim tmpCheckInt As Integer = 0
        ' A parsed item only bumps the counter, while the sign and decimal point cases below can
        ' end the whole check early. For "1.5;" after typing ";", the empty second item fails to
        ' parse, so only 1 of 2 items count and the delimiter rule after the loop accepts the key.
        For Each item As String In items
            Dim testDblParse As Double = Double.NaN

            If Double.TryParse(item, NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, testDblParse) Then
                tmpCheckInt += 1
                Continue For
            End If
            ' LastIndexOf returning 0 means the item's only sign sits at its start, as in "-"
            ' alone; a sign further in, as in "1-2", rejects any key.
            Dim idxNegSign As Integer = item.LastIndexOf(negative_sign)

            If user_input_character = negative_sign AndAlso idxNegSign = 0 Then
                Return True
            ElseIf idxNegSign > 0 Then
                Return False
            End If
            ' An item holding two decimal points, such as "1.2.", is skipped, not rejected, so the
            ' checks after the loop decide.
            If user_input_character = decimal_point Then
                If item.Length > 1 Then
                    If item.IndexOf(decimal_point) <> item.LastIndexOf(decimal_point) Then
                        Continue For
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        Next item
        If (tmpCheckInt = items.Length) Then
            Return True
        End If
        If user_input_character = DELIMITER Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the text as it would read after the key: the selected range is replaced by the
    ''' character, or with no selection it is inserted at the caret.
    ''' </summary>
    Private Function GetUserValue(ByVal current_text As String, ByVal user_input_character As Char, ByVal selection_start As Integer, ByVal selection_length As Integer) As String
        If selection_length > 0 Then
            Return current_text.Remove(selection_start, selection_length).Insert(selection_start, user_input_character)
        Else
            Return current_text.Insert(selection_start, user_input_character)
        End If

    End Function
End Class
End Namespace
