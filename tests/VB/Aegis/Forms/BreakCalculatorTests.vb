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

    End Class

End Namespace
