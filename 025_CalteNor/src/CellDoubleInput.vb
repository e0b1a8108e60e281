' A user control that wraps the text box tbxValue and accepts only text that can become a signed
' decimal number in the current culture. Each keystroke is checked in TbxValueTextChanged:
' accepted text is copied into the control's own Text, while rejected text is replaced by the last
' accepted Text. When the box is validated, a lone minus or a lone decimal separator is
' normalized, committed and announced through TextBoxValueValidated. Font and ForeColor are
' forwarded to the box so that it looks like the control.
Imports System.ComponentModel

<LicenseProvider(GetType(LocalizedLicenseProvider))>
Public Class CellDoubleInput

    Public Event TextBoxValueValidated As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Runs once for the type before its first use, and LicenseManager.Validate throws if no valid
    ''' license is granted.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(CellDoubleInput))
    End Sub

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            ' The box is written only when the value differs from the current Text. VB treats a
            ' Nothing string as equal to "", so Nothing against "" counts as no change.
            If (Me.Text IsNot Nothing AndAlso Not Me.Text.Equals(value)) OrElse (Me.Text Is Nothing AndAlso Me.Text <> value) Then
                If value Is Nothing Then
                    tbxValue.Text = ""
                Else
                    tbxValue.Text = value
                End If
            End If

            MyBase.Text = value
        End Set
    End Property

    Public Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            tbxValue.Font = value
            MyBase.Font = value
        End Set
    End Property

    Public Overrides Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            tbxValue.ForeColor = value
            MyBase.ForeColor = value
        End Set
    End Property

    Private Sub TbxValueTextChanged(sender As Object, e As EventArgs) Handles tbxValue.TextChanged
        Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim thousandSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator

        ' Only typing in the focused box is filtered, so text assigned through the Text setter is
        ' not checked here.
        If Not tbxValue.Focused Then
            Exit Sub
        End If

        ' Group separators are stripped first, so with en-US settings "1,234.5" is reduced to
        ' "1234.5" before it is checked.
        tbxValue.Text = tbxValue.Text.Replace(thousandSeparator, "")
        Dim hyphenSplit As String() = tbxValue.Text.Split("-"c)

        Dim valid As Boolean

        ' Three or more pieces means two or more hyphens, as in "--5".
        If hyphenSplit.Length > 2 Then
            ' Too many Hyphens
            valid = False
        Else
            Dim valueTokens As String() = Nothing
            If hyphenSplit.Length = 2 Then
                valueTokens = hyphenSplit(1).Split(decimalSeparator.ToCharArray()(0))
                ' make shure the first part is empty
                If hyphenSplit(0).Length > 0 Then
                    valueTokens = Nothing
                End If
            ElseIf hyphenSplit.Length = 1 Then
                ' Only the first character of the decimal separator is used for splitting.
                valueTokens = hyphenSplit(0).Split(decimalSeparator.ToCharArray()(0))
            End If

            Dim work As Double
            ' One token means there is no separator and two tokens means exactly one, while more
            ' tokens, as in "1.2.3", are always invalid.
            If valueTokens Is Nothing OrElse Not valueTokens.Length = 1 Then
                If valueTokens Is Nothing OrElse Not valueTokens.Length = 2 Then
                    valid = False
                Else
                    If valueTokens(1).Length = 0 AndAlso valueTokens(0).Length = 0 Then
                        'It is only a decimal separator without any following digits
                        valid = True
                    ElseIf valueTokens(0).Length = 0 AndAlso Double.TryParse(valueTokens(1), work) Then
                        ' It is with leading decimal separator without anny leading digits
                        'only the decimal part
                        valid = True
                    ElseIf valueTokens(1).Length = 0 AndAlso Double.TryParse(valueTokens(0), work) Then
                        ' It is with trailing decimal separator without any following digits
                        valid = True
                    Else
                        'test whether these are integers
                        If Double.TryParse(valueTokens(1), work) AndAlso Double.TryParse(valueTokens(0), work) Then
                            'both parts contain an integer value
                            valid = True
                        Else
                            valid = False
                        End If
                    End If
                End If
            Else
                ' A single empty token comes from text such as "-", which is accepted so that the
                ' user can go on typing.
                If Double.TryParse(valueTokens(0), work) Then
                    valid = True
                ElseIf valueTokens(0).Length = 0 Then
                    ' this the case, when there is only a decimal separator
                    valid = True
                Else
                    valid = False
                End If
            End If
        End If

        ' Typing "1.2." gives the tokens "1", "2" and "", so it is rejected and the box reverts to
        ' the stored "1.2".
        If valid OrElse String.IsNullOrEmpty(tbxValue.Text) Then
            Me.Text = tbxValue.Text
        Else
            tbxValue.Text = Me.Text
        End If

    End Sub

    ''' <summary>
    ''' Handles Validated, despite its name, so it runs after the box has passed validation.
    ''' </summary>
    Private Sub TbxValueValidating(sender As Object, e As EventArgs) Handles tbxValue.Validated
        Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If String.Compare(tbxValue.Text, "-") = 0 Then
            tbxValue.Text = "---"
        End If

        If String.Compare(tbxValue.Text, decimalSeparator) = 0 Then
            ' A lone separator is expanded through a resource format, with 0 and the separator as
            ' its two arguments.
            tbxValue.Text = String.Format(My.Resources.Double_LeadingDecimalSeparator, 0, decimalSeparator)
        End If

        Me.Text = tbxValue.Text

        ' Raised only after Text holds the normalized value.
        RaiseEvent TextBoxValueValidated(Me, New EventArgs())
    End Sub

End Class
