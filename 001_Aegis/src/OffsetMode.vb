''' <summary>
''' Dialog that edits the theme's UseTrueOffset flag: the constructor copies it into the check box,
''' OK writes it back, and Cancel closes without touching the theme.
''' </summary>
Public Class OffsetMode

    ''' <summary>Whether offsets are true (perpendicular) offsets: a setting of the program's theme.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        TrueOffsetCheckBox.Checked = _global.Theme.UseTrueOffset
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' The theme changes only here, so closing the dialog any other way discards the edit.
        _global.Theme.UseTrueOffset = Me.TrueOffsetCheckBox.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    Private Sub CancellationButton_Click(sender As Object, e As EventArgs) Handles CancellationButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
