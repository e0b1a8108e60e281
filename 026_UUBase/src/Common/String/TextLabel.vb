Namespace Common.[String]

    ''' <summary>The text that a drawn shape carries as its label.</summary>
    Public Class TextLabel

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String

    End Class

End Namespace
