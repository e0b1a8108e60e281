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

        ''' <summary>
        ''' A recent workbook picked on the break workbook's start screen (a double click on its row) opens each of its
        ''' calculators on a page of its own, on its saved values. The workbook and the settings' recent list come from
        ''' elsewhere: nothing in this program writes a workbook or adds one to the list (README).
        ''' </summary>
        <Fact>
        Public Sub RecentWorkbookOpensItsCalculatorsOnTheirSavedValues()
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Dim saved As New Global.Aegis.BreakWorkbook() With {.CurrentWorkbookFileHeader = New Global.Aegis.BreakFileHeader()}
            saved.AddController(New Global.Aegis.OverlapCalculatorController(1.2, 1.92, 0.2, False, 1.5, 0, False, "", "Overlap"))
            saved.AddController(New Global.Aegis.UnitChargeLengthController() With {.HoleDiameter = 0.102})
            Global.UUBase.Common.Serialization.JSONHelper.SerializeToFile(Global.Aegis.Serialization.BreakWorkbookDP.GetDataPackage(saved), file, Global.Aegis.Serialization.SerializationBinder.SerializationSettings())
            Using window As New MainWindow.RibbonWindow()
                Dim header As New Global.Aegis.BreakFileHeader("Pattern", "driller", Date.Today, Date.Today, Date.Today, file)
                window.Settings.RecentCalculators = Global.UUBase.Common.Serialization.JSONHelper.Serialize(New Global.Aegis.DesignerBreakCalculatorDock.FileHeaderSavePackage(New List(Of Global.Aegis.BreakFileHeader) From {header}), Global.UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues())
                Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                Dim recent = workbook.StartScreen.Controls.Find("RecentlyOpenedWorkbookGrid1", True).Single()
                Dim grid = recent.Controls.OfType(Of Global.CalteNor.StromaGrid)().Single().GridControl
                Dim row = grid.PrimaryGrid.Rows.Cast(Of DevComponents.DotNetBar.SuperGrid.GridRow)().Single()
                Assert.Equal({"Pattern", "driller"}, row.Cells.Cast(Of DevComponents.DotNetBar.SuperGrid.GridCell)().Take(2).Select(Function(c) c.Value))
                Dim y = Enumerable.Range(0, grid.Height).First(Function(v) TypeOf grid.GetElementAt(20, v) Is DevComponents.DotNetBar.SuperGrid.GridCell)
                Dim click As New MouseEventArgs(MouseButtons.Left, 2, 20, y, 0)
                For Each handler In {"OnMouseDown", "OnMouseDoubleClick"}
                    grid.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(MouseEventArgs)}, Nothing).Invoke(grid, {click})
                Next

                Dim overlap = workbook.Pages(1).Controls.OfType(Of Global.Aegis.OverlapCalculatorView)().Single()
                Assert.Equal(1.5, overlap.Controller.Burden)
                ' The spacing overlap, kept as a fraction, shows in percent.
                Assert.Equal("20", overlap.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of TextBox)().ElementAt(3).Text)
                Dim unitCharge = workbook.Pages(2).Controls.OfType(Of Global.Aegis.UnitChargeCalculatorView)().Single()
                Assert.Equal(0.102, unitCharge.Controller.HoleDiameter)
            End Using
        End Sub

        ''' <summary>
        ''' The radial break calculator from the break workbook's start screen (btn_radial_break): its show additional values
        ''' button shows the calculated values and hides them again, and both times the static tensile strength's row stays in
        ''' view in the data panel, its label and input within it.
        ''' </summary>
        <Fact>
        Public Sub ShowAdditionalValuesKeepsTheTensileStrengthInView()
            Using window As New MainWindow.RibbonWindow()
                Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                DirectCast(workbook.StartScreen.Controls.Find("btn_radial_break", True).Single(), Button).PerformClick()
                Dim calculator = workbook.Pages(workbook.Pages.Count - 1).Controls.OfType(Of Global.Aegis.BreakControl)().Single()
                Dim bar = DirectCast(calculator.Controls.Find("Bar1", True).Single(), DevComponents.DotNetBar.Bar)
                Dim showValues = bar.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)().Single(Function(i) i.Name = "btn_show_additional_values")
                Dim data = calculator.Controls.Find("panel_data", True).Single()
                Dim sts = calculator.Controls.Find("panel_sts", True).Single()
                For Each shown In {True, False}
                    showValues.RaiseClick()
                    Application.DoEvents()
                    Assert.Equal(shown, calculator.Controls.Find("panel_calculated_values", True).Single().Visible)
                    Assert.True(data.ClientRectangle.Contains(sts.Bounds), $"{sts.Bounds} in {data.ClientRectangle}")
                    Assert.All(sts.Controls.Cast(Of Control)(), Sub(c) Assert.True(sts.ClientRectangle.Contains(c.Bounds), $"{c.Name} {c.Bounds} in {sts.ClientRectangle}"))
                Next
            End Using
        End Sub

    End Class

End Namespace
