Imports System.ComponentModel
Imports Aegis.Attenuation

Namespace Aegis.Analysis

    ''' <summary>The attenuation calculator of the break workbook: the line it fits through measured points.</summary>
    Public Class AttenuationTests

        ''' <summary>A point at scaled distance sd on the line PPV = k·sd^-b.</summary>
        Private Shared Function PointOnLine(sd As Double, k As Double, b As Double) As AttenuationDataPoint
            ' Only the ninth argument (the PPV, k·sd^-b) and the twelfth (sd) hold values; for k =
            ' 1200, b = 1.6 and sd = 4 the PPV is 1200 / 4^1.6 ≈ 130.6.
            Return New AttenuationDataPoint(False, "H", Double.NaN, Double.NaN, Double.NaN, "E", Double.NaN, Double.NaN,
                                            k * Math.Pow(sd, -b), Double.NaN, Double.NaN, sd, String.Empty)
        End Function

        <Fact>
        Public Sub MeasuredPointsGiveTheAttenuationLineTheyLieOn()
            Dim controller As New Global.Aegis.AttenuationController() With {.IsSimpleDataEntry = True, .IsPPVDataEntry = True}
            ' All three points lie exactly on PPV = 1200·sd^-1.6, so the fit must give k and b
            ' back to six places. Only the rows are set here; nothing else is called before KValue
            ' and BValue are read.
            controller.RowBindingList = New BindingList(Of AttenuationDataPoint)({PointOnLine(1, 1200, 1.6), PointOnLine(4, 1200, 1.6), PointOnLine(20, 1200, 1.6)})

            Assert.Equal(1200, controller.KValue, 6)
            Assert.Equal(1.6, controller.BValue, 6)
        End Sub

        <Fact>
        Public Sub AnExcludedPointLeavesTheFitAlone()
            Dim controller As New Global.Aegis.AttenuationController() With {.IsSimpleDataEntry = True, .IsPPVDataEntry = True}
            Dim outlier = PointOnLine(10, 50000, 1.6)
            ' At sd = 10 with k = 50000 this point lies far above the other two, so it pulls b
            ' away from 1.6.
            controller.RowBindingList = New BindingList(Of AttenuationDataPoint)({PointOnLine(1, 1200, 1.6), PointOnLine(4, 1200, 1.6), outlier})
            Assert.NotEqual(1.6, controller.BValue, 3)

            ' Only the flag on the row changes, and the list stays the same, so the controller has
            ' to refit from the change to that row alone.
            outlier.ExcludeValue = True

            Assert.Equal(1200, controller.KValue, 6)
            Assert.Equal(1.6, controller.BValue, 6)
        End Sub

        <Fact>
        Public Sub TheGridShowsTheSensorColumnOfItsDataEntry()
            Using grid As New AttenuationGrid()
                ' Without PPV entry the pressure column shows; with it the PPV column must show
                ' and be one of PrimaryGrid's columns.
                grid.IsPPVDataEntry = False
                Assert.True(grid._sensor_pressure_column.Visible)
                Assert.False(grid._sensor_ppv_column.Visible)
                grid.IsPPVDataEntry = True
                Assert.True(grid._sensor_ppv_column.Visible)
                Assert.Contains(grid._sensor_ppv_column, grid.PrimaryGrid.Columns.Cast(Of Object)())
            End Using
        End Sub

        <Fact>
        Public Sub RowsSelectedTogetherAreTheOnesDeleted()
            Using grid As New AttenuationGrid()
                Dim kept = PointOnLine(20, 1200, 1.6)
                grid.RowBindingList = New BindingList(Of AttenuationDataPoint)(New List(Of AttenuationDataPoint)({PointOnLine(1, 1200, 1.6), PointOnLine(4, 1200, 1.6), kept}))
                ' The selection leaves out the third row, kept, so after the delete it must be the
                ' only row left in the list.
                grid.PrimaryGrid.SetSelectedRows(0, 2, True)

                grid.DeleteSelectedRows()

                Assert.Same(kept, grid.RowBindingList.Single())
            End Using
        End Sub

    End Class

End Namespace
