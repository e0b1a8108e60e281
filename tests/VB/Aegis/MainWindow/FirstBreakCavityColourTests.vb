Namespace Aegis.MainWindow

    Partial Public Class BreakCavityAndUnitChargeTests

        ''' <summary>On fresh settings the first cavity takes the rings' isosurface window's first colour, opaque (it was transparent).</summary>
        <Fact>
        Public Sub FirstBreakCavityIsOpaque()
            Using window As New RibbonWindow()
                Dim blast = ChargedBlast(window)
                ComputedBreakCavity(window).Controls.Find("okButton", True).OfType(Of Button)().Single().PerformClick()
                Assert.Equal(Color.FromArgb(165, 42, 42), blast.BreakMesh.Color)
            End Using
        End Sub

    End Class

End Namespace
