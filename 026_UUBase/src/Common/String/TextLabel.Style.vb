Imports UUBase.Common.ObjectStyles

Namespace Common.[String]

    ''' <summary>The style a label's text is drawn in.</summary>
    Partial Public Class TextLabel

        Public Sub New(text As String, textStyle As TextStyle)
            Me.Text = text
            Me.TextStyle = textStyle
        End Sub

        Public Property TextStyle As TextStyle = New TextStyle()

    End Class

End Namespace
