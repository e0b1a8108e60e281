Namespace Common.BindingComponents
    Public Interface IDoubleValidatingEvent
        ''' <summary>
        ''' Cancels validating event
        ''' </summary>
        ''' <param name="user_value">Value entered by user</param>
        ''' <returns>Boolean indicating whether or not to reject value. If true, rejects value.</returns>
        Function CancelValidatingEvent(ByVal user_value As String) As Boolean

    End Interface

    Public Interface IKeyPressEvent
        ''' <summary>
        ''' Validates charcter entered by user. If true, exchanges selection with given char, else rejects char.
        ''' </summary>
        ''' <param name="current_text">Bound text object's text at current step (before input given by user)</param>
        ''' <param name="user_input_character">Character given by user through keyboard</param>
        ''' <param name="selection_start">Where the selected text begins</param>
        ''' <param name="selection_length">How long the selected text is</param>
        ''' <returns>Boolean indicating whether or not to reject character. If true, accepts character.</returns>
        Function ValidateCharacter(ByVal current_text As String, ByVal user_input_character As Char, ByVal selection_start As Integer, ByVal selection_length As Integer) As Boolean
    End Interface

    Public Interface IPasteEvent
        Function HandlePasteEvent(ByVal currentText As String, ByVal pastedText As String, ByVal selectionStart As Integer, ByVal selectionLength As Integer) As Boolean
    End Interface

End Namespace
