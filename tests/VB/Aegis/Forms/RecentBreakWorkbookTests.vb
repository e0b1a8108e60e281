Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports DevComponents.DotNetBar.SuperGrid

Namespace Aegis.Forms

    ''' <summary>
    ''' The break workbook's recent list (RecentlyOpenedWorkbookGrid) as the program keeps it between starts: saved by the
    ''' start screen's grid, read back with the settings, and a workbook opened from it.
    ''' </summary>
    Public Class RecentBreakWorkbookTests

        ''' <summary>The start screen's list of recent workbooks.</summary>
        Private Shared Function Recent(workbook As Global.Aegis.DesignerBreakCalculatorDock) As Global.Aegis.RecentlyOpenedWorkbookGrid
            Return DirectCast(workbook.StartScreen.Controls.Find("RecentlyOpenedWorkbookGrid1", True).Single(), Global.Aegis.RecentlyOpenedWorkbookGrid)
        End Function

        ''' <summary>Double-clicks the start screen's row of the workbook.</summary>
        Private Shared Sub DoubleClickRow(workbook As Global.Aegis.DesignerBreakCalculatorDock, header As Global.Aegis.BreakFileHeader)
            Dim grid = Recent(workbook).Controls.OfType(Of Global.CalteNor.StromaGrid)().Single().GridControl
            Dim y = Enumerable.Range(0, grid.Height).First(Function(v) TryCast(grid.GetElementAt(20, v), GridCell)?.GridRow.DataItem Is header)
            Dim click As New MouseEventArgs(MouseButtons.Left, 2, 20, y, 0)
            For Each handler In {"OnMouseDown", "OnMouseDoubleClick"}
                grid.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(MouseEventArgs)}, Nothing).Invoke(grid, {click})
            Next
        End Sub

        ''' <summary>
        ''' A unit charge calculator with the database's gassed bulk emulsion and first rock picked, kept in a workbook file
        ''' (BreakWorkbookDP), stands on the start screen's list beside a workbook whose file is gone; opening that one drops
        ''' it and the grid saves the list. At the next start (new settings) the start screen lists the workbook kept, and a
        ''' double click on it opens the unit charge page with its products picked.
        ''' </summary>
        <Fact>
        Public Sub RecentWorkbookIsListedAtTheNextStartAndOpensWithItsProducts()
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Dim kept As New Global.Aegis.BreakFileHeader("Pattern", "driller", Date.Today, Date.Today, Date.Today, file)
            Dim gone As New Global.Aegis.BreakFileHeader("Gone", "driller", Date.Today, Date.Today, Date.Today, file & ".gone")
            Dim explosive As String, rock As String
            Try
                Using window As New MainWindow.RibbonWindow()
                    Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                    DirectCast(workbook.StartScreen.Controls.Find("btn_unit_charge", True).Single(), Button).PerformClick()
                    Dim calculator = workbook.Pages(1).Controls.OfType(Of Global.Aegis.UnitChargeCalculatorView)().Single()
                    DirectCast(calculator.Controls.Find("cbo_explosive", True).Single(), ComboBox).SelectedIndex = 2
                    DirectCast(calculator.Controls.Find("cbo_rock", True).Single(), ComboBox).SelectedIndex = 1
                    explosive = calculator.Controller.SelectedExplosive.Name
                    rock = calculator.Controller.SelectedRock.Name
                    Dim saved As New Global.Aegis.BreakWorkbook() With {.CurrentWorkbookFileHeader = kept}
                    saved.AddController(calculator.Controller)
                    Global.UUBase.Common.Serialization.JSONHelper.SerializeToFile(Global.Aegis.Serialization.BreakWorkbookDP.GetDataPackage(saved), file, Global.Aegis.Serialization.SerializationBinder.SerializationSettings())

                    Recent(workbook).RecentWorkbooks = New BindingList(Of Global.Aegis.BreakFileHeader) From {kept, gone}
                    Using ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Close())
                        DoubleClickRow(workbook, gone)
                    End Using
                End Using

                Using window As New MainWindow.RibbonWindow()
                    Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                    Dim listed = Recent(workbook).RecentWorkbooks.Single()
                    Assert.Equal(("Pattern", file), (listed.FileName, listed.FullPath))
                    DoubleClickRow(workbook, listed)
                    Dim calculator = workbook.Pages(1).Controls.OfType(Of Global.Aegis.UnitChargeCalculatorView)().Single()
                    Assert.Equal(explosive, DirectCast(calculator.Controls.Find("cbo_explosive", True).Single(), Global.Aegis.ExplosiveComboBox).SelectedExplosive?.Name)
                    Assert.Equal(rock, DirectCast(calculator.Controls.Find("cbo_rock", True).Single(), Global.Aegis.RockComboBox).SelectedRock?.Name)
                End Using
            Finally
                IO.File.Delete(file)
                IO.File.Delete(IO.Path.Combine(Global.Aegis.ProjectConstants.DefaultDesignerBreakFolderPath, "recent.dat"))
            End Try
        End Sub

    End Class

End Namespace
