Imports System.Windows.Forms

Namespace Aegis.Forms

    ''' <summary>
    ''' The workbook's radial break calculator (BreakControl, WorkbookStartScreen): its rock button opens the read-only
    ''' view of the rock chosen in its picker.
    ''' </summary>
    Public Class BreakCalculatorTests

        <Fact>
        Public Sub RockButtonOpensTheChosenRocksView()
            Dim settings As New Global.Aegis.GlobalSettings()
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            settings.ActiveRepository = repository
            Using host As New Form(), calculator As New Global.Aegis.BreakControl(settings)
                host.Controls.Add(calculator)
                host.Show()
                Dim picker = DirectCast(calculator.Controls.Find("cbo_rock", True).Single(), Global.Aegis.RockComboBox)
                picker.SelectedIndex = picker.Items.Count - 1
                Dim opened As Global.Aegis.DBAdmin.Ore.OreReadonlyView = Nothing
                Using closer As New Timer() With {.Interval = 200}
                    AddHandler closer.Tick, Sub()
                                                opened = Application.OpenForms.OfType(Of Global.Aegis.DBAdmin.Ore.OreReadonlyView)().FirstOrDefault()
                                                opened?.Close()
                                            End Sub
                    closer.Start()
                    DirectCast(calculator.Controls.Find("btn_open_rock", True).Single(), Button).PerformClick()
                End Using
                Assert.NotNull(opened)
                Assert.Equal(picker.SelectedRock.Name, opened.Rock.Name)
            End Using
        End Sub

        ''' <summary>
        ''' The break workbook from the ribbon (btn_break_workbook): its start screen's unit charge button opens the unit
        ''' charge calculator on a page of its own, in the project's units.
        ''' </summary>
        <Fact>
        Public Sub UnitChargeCalculatorOpensOnItsPageInTheProjectsUnits()
            Using window As New MainWindow.RibbonWindow()
                window.Settings.ActiveProject.Metric = True
                Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                DirectCast(workbook.StartScreen.Controls.Find("btn_unit_charge", True).Single(), Button).PerformClick()
                Dim calculator = workbook.Pages(workbook.Pages.Count - 1).Controls.OfType(Of Global.Aegis.UnitChargeCalculatorView)().Single()
                Assert.True(calculator.IsProjectMetric)
            End Using
        End Sub

    End Class

End Namespace
