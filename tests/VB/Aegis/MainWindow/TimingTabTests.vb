Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core

Namespace Aegis.MainWindow

    ''' <summary>The blast tab's timing command: the timing manager opened on the active ring set's primed holes and their delays.</summary>
    Public Class TimingTabTests

        <Fact>
        Public Sub EditTimingOpensOnTheBlastsPrimedHoles()
            Using window As New RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                Dim blast As New Global.Aegis.Blast("B1")
                scenario.Blasts.Add(blast)
                Dim holes = window.RingSet.RingEntities.SelectMany(Function(r) r.Ring.Holes).ToList()
                ' The six holes of both rings, in order, each get their first charge put in the
                ' blast with one priming point at 0.025 × (i + 1): 0.025, 0.05 and so on up to
                ' 0.15.
                For i = 0 To holes.Count - 1
                    Dim charge = holes(i).Charges(0)
                    charge.BlastId = blast.Index
                    charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, Nothing, 1, 1) With {.PrimeTime = 0.025 * (i + 1)})
                Next

                Dim timing = window.Click(Of Global.Aegis.TimingManager)("btn_edit_blast_plan_view_timing")
                ' The grid's data source is read back as timing rows, which must follow the holes'
                ' order.
                Dim rows = DirectCast(RibbonWindow.Inner(Of SuperGridControl)(timing).PrimaryGrid.DataSource, IEnumerable(Of Global.Aegis.TimingGridRow)).ToList()
                Assert.Equal(holes, rows.Select(Function(r) r.AssociatedHole))
                ' Each delay shows its prime time × 1000 as text: 0.025 shows "25", and the sixth
                ' hole's 0.15 shows "150".
                Assert.Equal({"25", "50", "75", "100", "125", "150"}, rows.Select(Function(r) r.Delay))
            End Using
        End Sub

    End Class

End Namespace
