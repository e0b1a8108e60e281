' Decides whether a paste may enter a numeric text box. It builds the text as it would read after
' the paste and accepts it only when the whole result parses as a Double in the current culture.
Namespace Common.BindingComponents
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
Public Class DoublePasteEventHandler
    Implements IPasteEvent

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(DoublePasteEventHandler))
    End Sub

    Public Function HandlePasteEvent(ByVal currentText As String, ByVal pastedText As System.String, ByVal selectionStart As System.Int32, ByVal selectionLength As System.Int32) As System.Boolean Implements IPasteEvent.HandlePasteEvent
        Dim canbeconvertedtodouble As Double

        Dim originaltext As System.String = Me.GetOriginalText(currentText, pastedText, selectionStart, selectionLength)
        ' For example, text "12" with the caret at 0 and "-" pasted gives "-12", which is
        ' accepted; a paste that leaves the text empty does not parse and is refused.
        If Double.TryParse(originaltext, canbeconvertedtodouble) = False Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function GetOriginalText(ByVal current_text As String, ByVal pasted_text As System.String, ByVal selection_start As Integer, _
                                     ByVal selection_length As Integer) As String
        Dim new_text As System.String

        new_text = current_text

        ' if any text is selected, remove it:
        If selection_length > 0 Then
            new_text = current_text.Remove(selection_start, selection_length)
        End If

        ' insert new string into the text string at selectionStart index
        new_text = new_text.Insert(selection_start, pasted_text)

        Return new_text

    End Function

End Class

End Namespace
