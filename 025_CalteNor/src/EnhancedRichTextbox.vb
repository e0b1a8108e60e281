' Wraps a DotNetBar rich text box so its content can be set and read as one string, either RTF or
' plain text, through the RichText property, which keeps a stored copy and raises PropertyChanged.
' Key releases compare that copy with the control's live Rtf, raise OnTextChanging with the old
' and new values, then store the new one. Every TextChanged also copies Rtf back into the
' property. A ReadOnly change recolours the background from the current DotNetBar style.
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar
Imports System.ComponentModel


Public Class EnhancedRichTextbox
    Inherits DevComponents.DotNetBar.Controls.RichTextBoxEx
    Implements INotifyPropertyChanged

    Public Enum TextFormat
        RichText
        PlainText
    End Enum

    Public Event OnTextChanging(ByVal sender As Object, args As TextChangingEventArgs)

    Public Shared Counter As Integer = 0
    Dim mHashCode As Integer
    Dim mCurrentText As String
    Public Const PI_RICH_TEXT As String = "RichText"

    ''' <summary>
    ''' Stores the last value written or observed, which can be RTF or plain text.
    ''' </summary>
    Public Property RichText As String
        Get
            Return mCurrentText
        End Get
        Set(ByVal value As String)
            ' Assigning Rtf or Text raises TextChanged, and OnTextChanged then writes Rtf back
            ' into this setter; this check ends that re-entry once the values match.
            If value = mCurrentText Then Exit Property
            ' Stored before the control is written, so the re-entrant call compares against the
            ' new value.
            mCurrentText = value
            Dim myFormat As TextFormat = GetFormat(value)
            If myFormat = TextFormat.RichText Then
                Rtf = value
            Else
                Text = value
            End If
            OnPropertyChanged(PI_RICH_TEXT)
        End Set
    End Property

    ''' <summary>
    ''' Treats text as RTF only if it starts with "{\rtf" after leading whitespace; for example, "
    ''' {\rtf1 x}" gives RichText, while "hello" or Nothing gives PlainText.
    ''' </summary>
    Function GetFormat(ByVal text As String) As TextFormat
        Dim Result As TextFormat = TextFormat.RichText

        If text Is Nothing OrElse Not text.TrimStart.StartsWith("{\rtf", StringComparison.Ordinal) Then
            Result = TextFormat.PlainText
        End If
        Return Result
    End Function

    Private Overloads Sub OnKeyUp(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If RichText = Rtf Then Exit Sub

        ' Handlers get the stored value as PreviousText and the control's current Rtf as NewText,
        ' before the stored value is replaced.
        RaiseEvent OnTextChanging(Me, New TextChangingEventArgs With {.PreviousText = RichText, .NewText = Rtf})

        RichText = Rtf
    End Sub

    Protected Overrides Sub OnTextChanged(e As System.EventArgs)
        MyBase.OnTextChanged(e)
        RichText = Rtf
    End Sub

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Overrides Sub OnReadOnlyChanged(e As System.EventArgs)
        UpdateTextboxBackColor()
        MyBase.OnReadOnlyChanged(e)
    End Sub

#Region " Textbox Theme Support "

    ''' <summary>
    ''' A read-only box is always grey. An editable one is light blue under Office2010Blue and grey
    ''' under any other style.
    ''' </summary>
    Private Sub UpdateTextboxBackColor()

        If (Me.ReadOnly) Then
            BackColorRichTextBox = Color.FromArgb(227, 227, 233)
            Exit Sub
        End If

        Select Case (StyleManager.Style)
            Case eStyle.Office2010Blue
                BackColorRichTextBox = Color.FromArgb(215, 226, 239)
            Case Else
                BackColorRichTextBox = Color.FromArgb(227, 227, 233)
        End Select
    End Sub

#End Region
End Class
