' Restricts a text box to integer input within MinimumValue and MaximumValue. OnKeyPress builds
' the text that a keystroke would produce and cancels the key when the sign placement or the
' parsed value is not allowed. WndProc does the same check on a paste message before letting it
' through, and IntegerValue reads and writes the text as a number.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports calmeZo.Utilities

Namespace Common.BindingComponents
<System.ComponentModel.LicenseProvider(GetType(ControlLicenseProvider))> _
Public Class IntegerTextBox
    Inherits StromaTextbox

    Private Const WM_PASTE As Integer = &H302

    Shared Sub New()
        ' Validates the license once per type; throws if none is granted.
        LicenseManager.Validate(GetType(IntegerTextBox))
    End Sub

#Region "Properties"

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim negativeSign As String = Helpers.CultureHelper.GetNegativeSign()
        Dim newText As String = Text
        ' Simulates the keystroke by replacing the selection with the typed character, which gives
        ' the text that would result.
        newText = newText.Remove(Me.SelectionStart, Me.SelectionLength)
        newText = newText.Insert(Me.SelectionStart, e.KeyChar)

        Dim intNewText As Integer = 0

        ' With a negative minimum, a sign is allowed only at position 0; otherwise any sign is
        ' refused. Keys other than control keys and digits are refused, except the sign typed at
        ' the start.
        If m_MinimumValue < 0 Then
            e.Handled = (newText.LastIndexOf(negativeSign) > 0) OrElse _
                            (Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso _
                             Not ((e.KeyChar = negativeSign) And (Me.SelectionStart = 0)))
        Else
            e.Handled = (newText.LastIndexOf(negativeSign) >= 0) OrElse _
                            (Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso _
                             Not ((e.KeyChar = negativeSign) And (Me.SelectionStart = 0)))
        End If

        If Integer.TryParse(newText, intNewText) Then
            ' Values below the minimum are refused only when negative, so partial entries still
            ' work: with a minimum of 10, typing 1 gives 1, which is kept because the next digit
            ' can bring it into range.
            If intNewText < m_MinimumValue AndAlso intNewText < 0 Then
                e.Handled = True
            End If

            ' With a maximum of 100 and the text 10, typing 5 at the end gives 105, so the key is
            ' dropped.
            If intNewText > m_MaximumValue Then
                e.Handled = True
            End If
        End If

        MyBase.OnKeyPress(e)

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Dim msgid As Integer
        msgid = m.Msg

        ' Not passing the paste message on to the base control drops the whole paste when the
        ' resulting text is not an integer from MinimumValue to MaximumValue inclusive.
        If msgid = WM_PASTE Then
            Dim newText As String = Me.Text
            Dim OriginalClipboardvalue As String = My.Computer.Clipboard.GetText
            newText = newText.Remove(Me.SelectionStart, Me.SelectionLength)
            newText = newText.Insert(Me.SelectionStart, OriginalClipboardvalue)
            Dim intNewText As Integer = 0
            If Integer.TryParse(newText, intNewText) Then
                If intNewText >= m_MinimumValue Then

                    If intNewText <= m_MaximumValue Then

                    Else
                        Return
                    End If
                Else
                    Return
                End If
            Else
                Return
            End If
        End If

        MyBase.WndProc(m)

    End Sub

    Public Property IntegerValue() As Integer
        Get
            Dim isValue As Integer
            ' Unparseable or empty text reads as 0.
            If Integer.TryParse(Text, isValue) Then
                Return isValue
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            Text = value.ToString()
        End Set
    End Property

    Private m_MaximumValue As Integer
    Public Property MaximumValue() As Integer
        Get
            Return m_MaximumValue
        End Get
        Set(ByVal value As Integer)
            ' Both bounds start at 0; for the range -10 to -5, set MinimumValue = -10 first and
            ' then MaximumValue = -5, since the reverse order throws on the maximum.
            If value <= m_MinimumValue Then
                Throw New ArgumentException(My.Resources.MaxLessThanMinError)
            End If

            m_MaximumValue = value
        End Set
    End Property

    Private m_MinimumValue As Integer
    Public Property MinimumValue() As Integer
        Get
            Return m_MinimumValue
        End Get
        Set(ByVal value As Integer)
            If value >= m_MaximumValue Then
                Throw New ArgumentException(My.Resources.MinGreaterThanMaxError)
            End If

            m_MinimumValue = value
        End Set
    End Property

#End Region

End Class
End Namespace
