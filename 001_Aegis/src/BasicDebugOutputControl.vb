''' <summary>
''' The debug window's output pane: one read-only text box filling the control, which the debug
''' tools write their reports into (NewDebugForm docks it in its preview panel).
''' </summary>
Public Class BasicDebugOutputControl
    Inherits UserControl

    Friend WithEvents RichTextBox1 As RichTextBox

    Public Sub New()
        RichTextBox1 = New RichTextBox() With {
            .Name = "RichTextBox1",
            .Dock = DockStyle.Fill,
            .ReadOnly = True,
            .WordWrap = False,
            .Font = New Font(FontFamily.GenericMonospace, 9.0F)
        }
        Controls.Add(RichTextBox1)
        Name = "BasicDebugOutputControl"
        Size = New Size(400, 300)
    End Sub

End Class
