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
                Assert.NotEqual(Color.DimGray, before)
                Dim form = window.Click(Of Global.Aegis.Preferences)("btnApplicationPreferences")
                Press(form, "darkPresetButton")
                Assert.Equal(Color.DimGray, window.Settings.Theme.ViewportTopColor)
                Press(form, "abortButton")
                Assert.Equal(before, window.Settings.Theme.ViewportTopColor)
            End Using
        End Sub

    End Class

End Namespace
