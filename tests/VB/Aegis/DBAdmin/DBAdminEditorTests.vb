Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Data.Core.Files


Namespace Aegis.DBAdmin

    Partial Public Class DBAdminTests

        ''' <summary>
        ''' Adds one item of each of the six kinds through the window's menus, each opening its
        ''' editor as a document tab, then saves, so the reopened file must match the in-memory
        ''' counts.
        ''' </summary>
        <Fact>
        Public Sub AddedItemsOfEachKindOpenTheirEditorAndAreSaved()
            Using window = OpenWindow()
                Dim counts = {_repository.Mines.Count, _repository.Explosives.Count, _repository.Rocks.Count,
                              _repository.Primers.Count, _repository.Detonators.Count, _repository.DrillRigs.Count}
                ' These are property names on the window; Click finds each by reflection and
                ' clicks it in the way its type needs.
                For Each item In {"MinesAddToolStripMenuItem", "ExplosivesAddToolStripMenuItem", "RocksAddToolStripMenuItem",
                                  "AddPrimersMenuItem", "DetonatorsAddToolStripMenuItem", "DrillRigsAddToolStripMenuItem"}
                    Click(window, item)
                Next
                ' Each new item's editor is a document tab of the window (its DockContainerItem holds the editor).
                Dim documents = Member(Of DevComponents.DotNetBar.DotNetBarManager)(window, "DotNetBarManager1").Bars.Cast(Of DevComponents.DotNetBar.Bar)().
                    SelectMany(Function(b) b.Items.OfType(Of DevComponents.DotNetBar.DockContainerItem)()).Count(Function(d) TypeOf d.Tag Is Form)
                ' Six editor tabs, one opened by each add.
                Assert.Equal(6, documents)
                Click(window, "SaveButton")
            End Using
            ' Read back from disk, so only what SaveButton wrote is counted.
            Dim saved = Reopened()
            Assert.Equal({_repository.Mines.Count, _repository.Explosives.Count, _repository.Rocks.Count,
                          _repository.Primers.Count, _repository.Detonators.Count, _repository.DrillRigs.Count},
                         {saved.Mines.Count, saved.Explosives.Count, saved.Rocks.Count,
                          saved.Primers.Count, saved.Detonators.Count, saved.DrillRigs.Count})
        End Sub

        <Fact>
        Public Sub EditorTabsCloseWithCloseAllAndWithTheWindow()
            Using window = OpenWindow()
                Dim manager = Member(Of DevComponents.DotNetBar.DotNetBarManager)(window, "DotNetBarManager1")
                Click(window, "ExplosivesAddToolStripMenuItem")
                ' Close all removes every bar of the DotNetBar manager and every MDI child.
                Click(window, "btn_close_all")
                Assert.Empty(manager.Bars)
                Assert.Empty(window.MdiChildren)
                ' Closed with an editor open, the window asks whether to save the new item: No.
                Click(window, "ExplosivesAddToolStripMenuItem")
                ' The first action answers the save prompt by clicking its No button; the second,
                ' clicking the close button, is what raises that prompt.
                TestUIThread.Answering(window, Sub(prompt) prompt.Controls.OfType(Of Button)().Single(Function(b) b.Text = "No").PerformClick(),
                                       Sub() Click(window, "btn_close_window"))
                ' With the prompt answered No, the window hides and no bars remain.
                Assert.False(window.Visible)
                Assert.Empty(manager.Bars)
            End Using
        End Sub

    End Class

End Namespace
