' Keeps a text box that holds a list of fractional primer spacings, each optionally followed by a
' minimum charge length in parentheses, and converts that text to sorted PrimerFractionalSpacing
' objects and back. The constructor installs two nested handlers that filter key presses and
' pastes, and it hooks validation. When the box is validated, ParseDistances reads the text and
' PopulateTextbox rewrites it in a fixed form, or the box is emptied if nothing parses. Charge
' lengths are kept in the base unit and, when IsMetric is False, are converted through a
' LengthConverter on the way in and on the way out.
Imports System.ComponentModel
Imports calmeZo.Utilities.Helpers
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Math.Units
Imports UUBase.RingGeneration

Public Class FractionalDistancePrimingHelper

#Region "Private Properties"
    Private _textBox As CalteNor.Common.BindingComponents.StromaTextbox
    Private _separator As Char
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Read on every parse and every rewrite, so changing it after text is entered changes how the
    ''' charge lengths already in the box are read.
    ''' </summary>
    Public Property IsMetric As Boolean
#End Region

    ''' <summary>
    ''' Joins the helper to its text box: the box takes the helper's key-press and paste rules, and its text is
    ''' rewritten when validated. Entries are split on the culture's list separator.
    ''' </summary>
    Public Sub New(textBox As CalteNor.Common.BindingComponents.StromaTextbox)
        _textBox = textBox
        ' Only the first character of the culture's list separator is kept, so that single
        ' character is what splits entries.
        _separator = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator(0)
        _textBox.KeyPressEventHandler = New FractionalKeyPressEventHandler()
        _textBox.PasteEventHandler = New FractionalPasteEventHandler()
        AddHandler _textBox.Validating, AddressOf TextBox_Validating
    End Sub

#Region "Eventhandlers"

    ''' <summary>
    ''' e.Cancel is never set, so focus always leaves the box, even when entries are silently
    ''' dropped.
    ''' </summary>
    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs)

        Dim distances As List(Of UUBase.RingGeneration.PrimerFractionalSpacing)

        distances = ParseDistances(_textBox.Text)

        ' An empty result clears the box, so text with no parsable entry is discarded rather than
        ' left for the user to correct.
        If distances.Count > 0 Then
            PopulateTextbox(distances)
        Else
            _textBox.Text = ""
        End If

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' With a ';' separator and IsMetric True, "0.5(2);0.25" yields 0.25 and then 0.5 with charge
    ''' length 2. Duplicates are merged by the HashSet according to PrimerFractionalSpacing's own
    ''' equality.
    ''' </summary>
    Private Function ParseDistances(text As String) As List(Of UUBase.RingGeneration.PrimerFractionalSpacing)

        Dim spacings = New HashSet(Of UUBase.RingGeneration.PrimerFractionalSpacing)
        Dim converter = New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
        Dim entries = text.Split(_separator)

        For i = 0 To entries.Length - 1
            Dim entry = entries(i)
            Dim openIndex = entry.IndexOf("("c)
            Dim closeIndex As Integer
            Dim spacingText As String
            Dim chargeLengthText As String
            Dim spacing As UUBase.RingGeneration.PrimerFractionalSpacing

            If openIndex >= 0 Then
                closeIndex = entry.LastIndexOf(")"c)
                ' If there is no ')' after the '(', the charge text runs to the end of the entry,
                ' so "0.5(2" still reads a charge length of 2.
                If closeIndex < openIndex Then
                    closeIndex = entry.Length
                End If
                spacingText = entry.Substring(0, openIndex).Trim()
                chargeLengthText = entry.Substring(openIndex + 1, closeIndex - openIndex - 1).Trim()
                Dim spacingValue As Double
                If Double.TryParse(spacingText, spacingValue) Then
                    spacing = New UUBase.RingGeneration.PrimerFractionalSpacing(spacingValue)
                Else
                    ' When the spacing before '(' does not parse, the whole entry is dropped,
                    ' together with its charge length.
                    Continue For
                End If
            Else

                Dim value As Double
                ' Empty entries, such as one after a trailing separator, fail TryParse and are
                ' skipped.
                If Double.TryParse(entry, value) Then
                    spacings.Add(New UUBase.RingGeneration.PrimerFractionalSpacing(value))
                End If
                Continue For
            End If

            Dim chargeLength As Double
            ' If the charge text does not parse, the spacing is still added, but its charge length
            ' is not set here.
            If Double.TryParse(chargeLengthText, chargeLength) Then
                If Not IsMetric Then
                    ' Typed values are in the display unit, so they are converted to the base unit
                    ' before being stored.
                    chargeLength = converter.ConvertToBase(chargeLength)
                End If

                spacing.MinimumChargeLength = chargeLength
            End If
            spacings.Add(spacing)
        Next


        Dim result = spacings.ToList
        ' The order comes from PrimerFractionalSpacing's own comparison.
        result.Sort()

        Return result

    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The caller's list is sorted in place, so the caller sees it reordered. A charge length of
    ''' exactly 0.0 is written as a bare spacing, which parses back as an entry without parentheses.
    ''' </summary>
    Public Sub PopulateTextbox(fractional_distances As List(Of UUBase.RingGeneration.PrimerFractionalSpacing))

        _textBox.Clear()

        fractional_distances.Sort()

        Dim converter = New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
        Dim entries = New List(Of String)

        For Each distance In fractional_distances
            Dim entry As String
            If distance.MinimumChargeLength = 0.0 Then
                entry = $"{distance.FractionalSpacing}"
            Else
                Dim d = distance.MinimumChargeLength
                If Not IsMetric Then
                    d = converter.ConvertFromBase(d)
                End If
                ' Interpolation formats with the current culture, the same culture Double.TryParse
                ' uses in ParseDistances, so the text round-trips. With IsMetric True, a spacing
                ' of 0.5 with charge length 2 is written as "0.5(2)".
                entry = $"{distance.FractionalSpacing}({d})"
            End If

            entries.Add(entry)
        Next

        _textBox.Text = String.Join(_separator, entries)

    End Sub

    ''' <summary>
    ''' The text is parsed without being rewritten, so callers get the list that validation would
    ''' produce even before validation has run.
    ''' </summary>
    Public Function GetValidDistances() As List(Of UUBase.RingGeneration.PrimerFractionalSpacing)
        Return ParseDistances(_textBox.Text)
    End Function

#End Region

#Region "Classes"

    ''' <summary>
    ''' Decides on each keystroke whether the character may be typed. Digits and the culture's
    ''' decimal separator are accepted directly.
    ''' </summary>
    Public Class FractionalKeyPressEventHandler
        Implements CalteNor.Common.BindingComponents.IKeyPressEvent

#Region "Public Methods"

        Public Function ValidateCharacter(current_text As String, user_input_character As Char, selection_start As Integer, selection_length As Integer) As Boolean Implements CalteNor.Common.BindingComponents.IKeyPressEvent.ValidateCharacter

            Dim listSeparator As String

            Dim negativeSign = CultureHelper.GetNegativeSign
            Dim tempText = GetResultingText(current_text, user_input_character, selection_start, selection_length)

            ' Control characters such as backspace are let through, so editing keys are never
            ' blocked.
            If Char.IsControl(user_input_character) Then
                Return True
            End If

            If Char.IsDigit(user_input_character) Then
                Return True
            Else

                Dim decimalSeparator = CultureHelper.GetNumberDecimalSeparator
                If user_input_character = decimalSeparator Then
                    Return True
                Else

                    listSeparator = ""

                    If CultureHelper.GetNumberDecimalSeparator = "" Then
                        listSeparator = ""
                    End If

                    Select Case user_input_character
                        Case listSeparator
                            Return True
                    End Select

                End If
            End If

            Select Case user_input_character
                Case ""
                    Return True
                Case ""
                    Return True
                Case negativeSign
            End Select

            Return False

        End Function

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Builds the text as it would read after the key: the selection is removed, then the
        ''' character is inserted at start. For example, "12.5" with start 1, length 2 and '7' gives
        ''' "15", then "175".
        ''' </summary>
        Private Function GetResultingText(text As String, txt As Char, start As Integer, length As Integer) As String
            Dim nText As String

            nText = text

            If length > 0 Then
                nText = text.Remove(start, length)
            End If

            Return nText.Insert(start, txt)

        End Function

#End Region

    End Class

    ''' <summary>
    ''' A paste is accepted only if the text that would result parses as numbers, either as a whole
    ''' or segment by segment.
    ''' </summary>
    Public Class FractionalPasteEventHandler
        Implements CalteNor.Common.BindingComponents.IPasteEvent

        Public Function HandlePasteEvent(currentText As String, pastedText As String, selectionStart As Integer, selectionLength As Integer) As Boolean Implements IPasteEvent.HandlePasteEvent

            Dim listSeparator As String

            Dim newText = GetResultingText(currentText, pastedText, selectionStart, selectionLength)
            listSeparator = ""

            If CultureHelper.GetNumberDecimalSeparator = "" Then
                listSeparator = ""
            End If

            If newText.Contains(listSeparator) Then
                ' If the text contains the separator, make sure each segment can
                ' be converted to a double separately
                Dim segments = newText.Split(Convert.ToChar(listSeparator))
                For segmentIndex As Integer = 0 To segments.Length - 1
                    ' Passing Nothing discards the parsed value. Any failing segment rejects the
                    ' whole paste, and an empty segment also fails.
                    If Not Double.TryParse(segments(segmentIndex), Nothing) Then
                        ' Invalid value
                        Return False
                    End If
                Next
                Return True
            Else
                ' If the text does not contain the separator, the whole
                ' thing should convert to a valid double
                If Double.TryParse(newText, Nothing) Then
                    Return True
                Else
                    ' Invalid value
                    Return False
                End If
            End If

        End Function

#Region "Private Methods"

        ''' <summary>
        ''' Uses the same remove-then-insert rule as the key handler, but inserts the whole pasted
        ''' string.
        ''' </summary>
        Private Function GetResultingText(text As String, insertedText As String, start As Integer, length As Integer) As String
            Dim result As String = text

            If length > 0 Then
                result = text.Remove(start, length)
            End If

            Return result.Insert(start, insertedText)

        End Function

#End Region

    End Class

#End Region

End Class
