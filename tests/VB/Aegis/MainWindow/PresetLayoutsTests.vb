Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The view tab's preset window layouts, from their ribbon commands.</summary>
    Public Class PresetLayoutsTests

        <Fact>
        Public Sub EachPresetLayoutShowsItsViewsAndTheNextReplacesIt()
            Using window As New RibbonWindow()
                For Each button In {"DefaultViewButton", "DefaultView1Button", "DefaultView2Button", "DefaultView4Button", "RingPlanViewButton", "DefaultView1Button"}
                    window.Item(Of ButtonItem)(button).RaiseClick()
                    Application.DoEvents()
                Next
                ' View 2 (DefaultView1Button): the 3-D view, the ring's hole layout, its holes and charges.
                Dim holeLayout = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main)
                Assert.NotNull(holeLayout)
                Assert.False(holeLayout.IsDisposed)
                Assert.True(holeLayout.Visible)
            End Using
        End Sub

    End Class

End Namespace
