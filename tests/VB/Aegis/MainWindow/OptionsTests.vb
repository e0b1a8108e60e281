Imports System.Reflection

Namespace Aegis.MainWindow

    ''' <summary>The application menu's options: the preferences window's theme presets, kept or cancelled.</summary>
    Public Class OptionsTests

        Private Shared Sub Press(form As Form, name As String)
            Dim button = DirectCast(form.Controls.Find(name, True).Single(), Button)
            GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
        End Sub

        <Fact>
        Public Sub ThemePresetPickedInThePreferencesIsUndoneByCancel()
            Using window As New RibbonWindow()
                Dim before = window.Settings.Theme.ViewportTopColor
                ' A preset that differs from the starting theme, whichever that is.
                Dim presets = {Tuple.Create("darkPresetButton", Global.Aegis.Theme.Dark), Tuple.Create("classicPresetButton", Global.Aegis.Theme.Classic)}
                Dim preset = presets.First(Function(p) p.Item2.ViewportTopColor.ToArgb() <> before.ToArgb())
                Dim form = window.Click(Of Global.Aegis.Preferences)("btnApplicationPreferences")
                Press(form, preset.Item1)
                Assert.Equal(preset.Item2.ViewportTopColor.ToArgb(), window.Settings.Theme.ViewportTopColor.ToArgb())
                Press(form, "abortButton")
                Assert.Equal(before.ToArgb(), window.Settings.Theme.ViewportTopColor.ToArgb())
            End Using
        End Sub

    End Class

End Namespace
