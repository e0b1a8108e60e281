Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Data.Core.Files


Namespace Aegis.DBAdmin

    Partial Public Class DBAdminTests

        <Fact>
        Public Sub AddedItemsOfEachKindOpenTheirEditorAndAreSaved()
            Using window = OpenWindow()
                Dim counts = {_repository.Mines.Count, _repository.Explosives.Count, _repository.Rocks.Count,
                              _repository.Primers.Count, _repository.Detonators.Count, _repository.DrillRigs.Count}
                For Each item In {"MinesAddToolStripMenuItem", "ExplosivesAddToolStripMenuItem", "RocksAddToolStripMenuItem",
                                  "AddPrimersMenuItem", "DetonatorsAddToolStripMenuItem", "DrillRigsAddToolStripMenuItem"}
                    Click(window, item)
                Next
                ' Each new item's editor is a document tab of the window (its DockContainerItem holds the editor).
                Dim documents = Member(Of DevComponents.DotNetBar.DotNetBarManager)(window, "DotNetBarManager1").Bars.Cast(Of DevComponents.DotNetBar.Bar)().
                    SelectMany(Function(b) b.Items.OfType(Of DevComponents.DotNetBar.DockContainerItem)()).Count(Function(d) TypeOf d.Tag Is Form)
                Assert.Equal(6, documents)
                Click(window, "SaveButton")
            End Using
            Dim saved = Reopened()
            Assert.Equal({_repository.Mines.Count, _repository.Explosives.Count, _repository.Rocks.Count,
                          _repository.Primers.Count, _repository.Detonators.Count, _repository.DrillRigs.Count},
                         {saved.Mines.Count, saved.Explosives.Count, saved.Rocks.Count,
                          saved.Primers.Count, saved.Detonators.Count, saved.DrillRigs.Count})
        End Sub

    End Class

End Namespace
