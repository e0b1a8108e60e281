Imports System.Reflection

Namespace Aegis.MainWindow

    ''' <summary>The application menu's options: the preferences window's theme presets, kept or cancelled; its Surpac string record options.</summary>
    Public Class OptionsTests

        ''' <summary>
        ''' Opens the preferences window from the test helper's ribbon window and drives it. Press
        ''' finds a Button by name among all descendants of the form and calls its protected OnClick
        ''' through reflection, which raises Click without the selectability check that PerformClick
        ''' applies. The theme test picks whichever preset differs from the starting viewport
        ''' colour, sees it applied at once, and sees Cancel bring the old colour back. The Surpac
        ''' test answers the options dialog the label opens, adds two keywords and presses OK, then
        ''' reloads the saved options from disk. Finally deletes that file even when an assert
        ''' fails.
        ''' </summary>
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
                ' Colours are compared by ToArgb because Color equality also compares names, so a
                ' named and an unnamed colour with the same value would differ.
                Dim preset = presets.First(Function(p) p.Item2.ViewportTopColor.ToArgb() <> before.ToArgb())
                Dim form = window.Click(Of Global.Aegis.Preferences)("btnApplicationPreferences")
                Press(form, preset.Item1)
                Assert.Equal(preset.Item2.ViewportTopColor.ToArgb(), window.Settings.Theme.ViewportTopColor.ToArgb())
                Press(form, "abortButton")
                Assert.Equal(before.ToArgb(), window.Settings.Theme.ViewportTopColor.ToArgb())
            End Using
        End Sub

        <Fact>
        Public Sub SurpacRecordKeywordsPickedInThePreferencesAreSavedForTheWriterToFillIn()
            ' The path is worked out before the Try so that Finally can delete the file the dialog
            ' writes; File.Delete doesn't throw when the file is absent.
            Dim saved = IO.Path.Combine(Global.Aegis.ProjectConstants.DefaultSettingsFolderPath, Global.Aegis.AvailableSurpacStringRecordOptions.FileName)
            Try
                Using window As New RibbonWindow()
                    Dim form = window.Click(Of Global.Aegis.Preferences)("btnApplicationPreferences")
                    ' The hole collars' record: the segment azimuth and delay keywords added from the add button's menu, OK.
                    TestUIThread.Answering(window.Main,
                              Sub(dialog)
                                  ' The answer is called for dialogs opened while the label is
                                  ' clicked, and it ignores every dialog except the string record
                                  ' options.
                                  If Not TypeOf dialog Is Global.Aegis.SurpacStringRecordOptionSettings Then Return
                                  Dim add = DirectCast(dialog.Controls.Find("AddDescriptionButton", True).Single(), DevComponents.DotNetBar.ButtonX)
                                  For Each name In {"AddSegmentAzimuthKeywordButton", "DelayButton"}
                                      DirectCast(MainWindowTests.Find(add.SubItems, name), DevComponents.DotNetBar.ButtonItem).RaiseClick()
                                  Next
                                  dialog.Controls.Find("OKButton", True).OfType(Of Button)().Single().PerformClick()
                              End Sub,
                              Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form.Controls.Find("LaunchSurpacOptionsLabel", True).Single(), {EventArgs.Empty}))
                    ' The options are loaded back from disk, so the assert checks what was saved,
                    ' not what sits in memory.
                    Dim values = Global.Aegis.AvailableSurpacStringRecordOptions.Load().HoleCollars.DValues
                    ' Only the last two values are compared, in the order added (azimuth, then
                    ' delays), so whatever values precede them don't matter.
                    Assert.Equal({Global.Aegis.KeywordParser.KeywordSegmentAzimuth, Global.Aegis.KeywordParser.KeywordHoleDelays}, values.Skip(values.Count - 2))
                    Press(form, "abortButton")
                End Using
            Finally
                IO.File.Delete(saved)
            End Try
        End Sub

    End Class

End Namespace
