Namespace Aegis.MainWindow

    ''' <summary>
    ''' The break workbook's unit charge calculator shows its wall area and time to free face in their units.
    ''' </summary>
    Public Class UnitChargeResultUnitsTests

        <Fact>
        Public Sub WallAreaAndTimeToFreeFaceShowInTheirUnits()
            Using window As New RibbonWindow()
                Dim view = UnitChargeProductBoxesTests.Calculator(window)
                ' The wall of a metre of 8.9 cm hole, 0.2796 m², and 2.5 m at 5500 m/s, 0.45 ms.
                Assert.Equal("3.01 ft²", UnitChargeProductBoxesTests.Shown(view, "dui_internal_surface_area"))
                Assert.Equal("0.45 ms", UnitChargeProductBoxesTests.Shown(view, "dui_time_to_free_face2"))
            End Using
        End Sub

    End Class

End Namespace
