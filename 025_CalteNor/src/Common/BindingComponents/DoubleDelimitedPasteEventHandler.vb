Namespace Common.BindingComponents
''' <summary>
''' Accepts or refuses a paste into a semicolon-separated numeric box by checking the whole text as
''' it would read after the paste.
''' </summary>
Public Class DoubleDelimitedPasteEventHandler
    Implements IPasteEvent
    Const DELIMITER As Char = ";"c

    Public Function HandlePasteEvent(ByVal currentText As String, ByVal pastedText As String, ByVal selectionStart As Integer, ByVal selectionLength As Integer) As Boolean Implements IPasteEvent.HandlePasteEvent
        Dim user_value As String = GetUserValue(currentText, pastedText, selectionStart, selectionLength)
        If String.IsNullOrEmpty(user_value) Then
            Return False
        End If

        Dim split_values As String() = user_value.Split(DELIMITER)
        If split_values.Length = 0 Then
            Return False
        End If

        Dim double_value As Double
        ' Every item must parse and be finite. Pasting "2;3" after "1;" gives "1;2;3" and is
        ' accepted, while pasting "1;" into an empty box leaves an empty last item that fails to
        ' parse, so the counts differ and it is refused.
        Dim succesful_try As Integer = 0
        For Each str As String In split_values
            double_value = Double.NaN
            If Double.TryParse(str, double_value) Then
                If Double.IsInfinity(double_value) = True OrElse Double.IsNaN(double_value) = True Then
                    Return False
                End If
                succesful_try = succesful_try + 1
            End If
        Next str

        Return (split_values.Length = succesful_try)
    End Function

    ''' <summary>
    ''' Replaces the selection with the pasted text, or inserts it at the caret when nothing is
    ''' selected.
    ''' </summary>
    Private Function GetUserValue(ByVal current_text As String, ByVal pasted_text As String, ByVal selection_start As Integer, ByVal selection_length As Integer) As String
        If selection_length > 0 Then
            Return current_text.Remove(selection_start, selection_length).Insert(selection_start, pasted_text)
        Else
            Return current_text.Insert(selection_start, pasted_text)
        End If

    End Function
End Class
End Namespace
