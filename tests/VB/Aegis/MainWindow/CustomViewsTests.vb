Imports System.IO
Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The custom views of the view tab: a window layout saved under a name, picked again, deleted.</summary>
    Public Class CustomViewsTests

        <Fact>
        Public Sub ASavedLayoutIsPickedAgainKeptInItsFolderAndDeleted()
            Dim folder = Path.Combine(Path.GetTempPath(), "aegis-views-" & Guid.NewGuid().ToString("N"))
            Try
                Dim combo As New ComboBoxItem()
                Dim provider As New Global.Aegis.CustomViewProvider2(folder, combo)
                provider.Load()
                Dim applied As String = Nothing
                AddHandler provider.ItemSelected, Sub(s, e) applied = e.Item
                provider.Add("Plan and rings", "<layout plan-and-rings/>")
                Assert.Equal("<layout plan-and-rings/>", applied)
                Assert.False(provider.IsKeyUnique("Plan and rings"))

                ' Another start lists the layout kept in the folder and applies it when it is picked.
                Dim nextCombo As New ComboBoxItem()
                Dim nextProvider As New Global.Aegis.CustomViewProvider2(folder, nextCombo)
                nextProvider.Load()
                Dim appliedNext As String = Nothing
                AddHandler nextProvider.ItemSelected, Sub(s, e) appliedNext = e.Item
                Assert.Equal(1, nextCombo.Items.Count)
                nextCombo.SelectedIndex = 0
                Assert.Equal("<layout plan-and-rings/>", appliedNext)

                nextProvider.DeleteSelectedItem()
                Assert.Equal(0, nextCombo.Items.Count)
                Dim afterDelete As New Global.Aegis.CustomViewProvider2(folder, New ComboBoxItem())
                afterDelete.Load()
                Assert.True(afterDelete.IsKeyUnique("Plan and rings"))
            Finally
                If Directory.Exists(folder) Then Directory.Delete(folder, True)
            End Try
        End Sub

    End Class

End Namespace
