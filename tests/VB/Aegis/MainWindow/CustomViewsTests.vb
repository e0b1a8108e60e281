Imports System.IO
Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The custom views of the view tab: a window layout saved under a name, picked again, deleted.</summary>
    Public Class CustomViewsTests

        <Fact>
        Public Sub ASavedLayoutIsPickedAgainKeptInItsFolderAndDeleted()
            ' A fresh GUID in the folder name gives each run its own empty folder, so the single
            ' layout counted later can only be the one this test saves.
            Dim folder = Path.Combine(Path.GetTempPath(), "aegis-views-" & Guid.NewGuid().ToString("N"))
            Try
                Dim combo As New ComboBoxItem()
                Dim provider As New Global.Aegis.CustomViewProvider2(folder, combo)
                ' The handler is attached after Load but before Add, because the assert that
                ' follows Add expects ItemSelected to have fired with the saved layout text.
                provider.Load()
                Dim applied As String = Nothing
                AddHandler provider.ItemSelected, Sub(s, e) applied = e.Item
                provider.Add("Plan and rings", "<layout plan-and-rings/>")
                Assert.Equal("<layout plan-and-rings/>", applied)
                ' IsKeyUnique returns False for a name that is already taken, which shows that Add
                ' registered the name.
                Assert.False(provider.IsKeyUnique("Plan and rings"))

                ' Another start lists the layout kept in the folder and applies it when it is picked.
                Dim nextCombo As New ComboBoxItem()
                ' This second provider shares only the folder on disk with the first one, so it
                ' stands for a later start of the program.
                Dim nextProvider As New Global.Aegis.CustomViewProvider2(folder, nextCombo)
                nextProvider.Load()
                Dim appliedNext As String = Nothing
                AddHandler nextProvider.ItemSelected, Sub(s, e) appliedNext = e.Item
                ' One item shows the folder held exactly the one layout saved above.
                Assert.Equal(1, nextCombo.Items.Count)
                ' Setting SelectedIndex raises ItemSelected here, so appliedNext stays Nothing
                ' until this line runs.
                nextCombo.SelectedIndex = 0
                Assert.Equal("<layout plan-and-rings/>", appliedNext)

                ' DeleteSelectedItem acts on the item picked at index 0 above, so the pick has to
                ' come first.
                nextProvider.DeleteSelectedItem()
                Assert.Equal(0, nextCombo.Items.Count)
                ' A third provider reads the folder again, which proves the delete reached the
                ' disk and not only the combo.
                Dim afterDelete As New Global.Aegis.CustomViewProvider2(folder, New ComboBoxItem())
                afterDelete.Load()
                Assert.True(afterDelete.IsKeyUnique("Plan and rings"))
            Finally
                ' Exists is checked first because Directory.Delete throws on a missing folder.
                If Directory.Exists(folder) Then Directory.Delete(folder, True)
            End Try
        End Sub

        <Fact>
        Public Sub ASavedViewBringsBackItsWindowsWhenPickedFromTheViewTab()
            Using window As New RibbonWindow()
                ' View 2 shows the ring's hole layout beside the 3-D view.
                window.Item(Of ButtonItem)("DefaultView1Button").RaiseClick()
                ' Pending window messages are pumped so the view switch is handled before the
                ' control is looked up.
                Application.DoEvents()
                ' The instance is kept so the check below can show that picking the saved view
                ' brings back this same control.
                Dim holeLayout = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main)
                Assert.True(holeLayout.Visible)

                ' Save asks a name for the view: typed, then OK.
                Using namer As New Timer() With {.Interval = 50}
                    ' Each tick looks for an open form that hosts an InputControl. That form is
                    ' the name prompt the save button opens.
                    AddHandler namer.Tick, Sub()
                                               Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) RibbonWindow.Inner(Of calmeZo.UI.Controls.UserControls.InputControl)(f) IsNot Nothing)
                                               ' Ticks that come before the prompt opens do nothing
                                               ' and wait for the next tick, 50 ms later.
                                               If dialog Is Nothing Then Return
                                               ' The timer is stopped first so that later ticks
                                               ' cannot touch the prompt again.
                                               namer.Stop()
                                               RibbonWindow.Inner(Of TextBox)(dialog).Text = "Rings"
                                               ' As its OK button does.
                                               dialog.DialogResult = DialogResult.OK
                                           End Sub
                    ' The timer is started before the click because the click does not return
                    ' until the prompt is answered.
                    namer.Start()
                    window.Item(Of ButtonItem)("CustomViewSaveButton").RaiseClick()
                End Using
                Dim views = window.Item(Of ComboBoxItem)("CustomViewsComboBox")
                Try
                    ' Single fails unless exactly one view exists, and that view is named Rings.
                    Assert.Equal("Rings", views.Items.Cast(Of Object)().Select(Function(i) i.ToString()).Single())

                    ' View 4 has no hole layout; picking the saved view lays its windows out again.
                    window.Item(Of ButtonItem)("DefaultViewButton").RaiseClick()
                    Application.DoEvents()
                    Assert.Null(RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main))
                    ' Going through -1 makes the move to 0 a real change even if index 0 was
                    ' already selected, so the selection is raised again.
                    views.SelectedIndex = -1
                    views.SelectedIndex = 0
                    Application.DoEvents()
                    Assert.Same(holeLayout, RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main))
                    Assert.True(holeLayout.Visible)
                Finally
                    ' Deleting in Finally removes the saved view even when an assert fails. It
                    ' acts on the selected view, Rings.
                    window.Item(Of ButtonItem)("CustomViewDeleteButton").RaiseClick()
                End Try
                Assert.Equal(0, views.Items.Count)
            End Using
        End Sub

    End Class

End Namespace
