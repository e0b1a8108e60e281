Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Data.Core.Files

Namespace Aegis.DBAdmin

    ''' <summary>
    ''' The database window (Aegis.DBAdmin.MainForm) on a copy of the shipped default database: its
    ''' menus add, open and delete items, its editors change them, the save button writes them.
    ''' </summary>
    Partial Public Class DBAdminTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit creates a new instance of the class for each test, so each test gets its own
        ''' GUID-named copy of the sample database and can change it without touching the others.
        ''' </summary>
        Private ReadOnly _path As String = Path.Combine(Path.GetTempPath(), "dbadmin-" & Guid.NewGuid().ToString("N") & ".aegisdata")
        ''' <summary>
        ''' Given the repository as its ActiveRepository in the constructor, and passed to every
        ''' window, editor and calculator the tests open.
        ''' </summary>
        Private ReadOnly _global As New Global.Aegis.GlobalSettings()
        ''' <summary>
        ''' The loaded copy the windows edit; Reopened reads the same file afresh to see what was
        ''' saved.
        ''' </summary>
        Private ReadOnly _repository As CompressedFlatFileRepositoryService

        ''' <summary>
        ''' Copies the shipped sample so only the copy is ever changed, then loads it before any
        ''' window is opened on it.
        ''' </summary>
        Public Sub New()
            File.Copy(Path.Combine(AppContext.BaseDirectory, "Samples", "Data", "Aegis.aegisdata"), _path)
            _repository = New CompressedFlatFileRepositoryService(_path)
            _repository.Load()
            _global.ActiveRepository = _repository
        End Sub

        ''' <summary>
        ''' xUnit calls Dispose after each test, removing that test's copy.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            File.Delete(_path)
        End Sub

        ''' <summary>
        ''' Shows the form and pumps pending messages once so its load work has run before a test
        ''' reads its controls; callers dispose it.
        ''' </summary>
        Private Function OpenWindow() As Global.Aegis.DBAdmin.MainForm
            Dim window As New Global.Aegis.DBAdmin.MainForm(_global, _repository)
            window.Show()
            Application.DoEvents()
            Return window
        End Function

        ''' <summary>
        ''' Reads a property by name, public or not, and converts it to T; in VB a WithEvents
        ''' control is a property rather than a field, so GetProperty finds it, and a name with no
        ''' such property gives a null reference at GetValue.
        ''' </summary>
        Private Shared Function Member(Of T)(owner As Object, name As String) As T
            Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner), T)
        End Function

        ''' <summary>
        ''' Standard ToolStrip items are clicked with PerformClick, DotNetBar items with RaiseClick,
        ''' and anything else fails the cast; messages the click queued are then pumped so its
        ''' effects are there for the next step.
        ''' </summary>
        Private Shared Sub Click(window As Object, name As String)
            Dim item = Member(Of Object)(window, name)
            If TypeOf item Is ToolStripItem Then
                CType(item, ToolStripItem).PerformClick()
            Else
                CType(item, DevComponents.DotNetBar.BaseItem).RaiseClick()
            End If
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' A separate repository on the same path, so only what was saved shows.
        ''' </summary>
        Private Function Reopened() As CompressedFlatFileRepositoryService
            Dim repository As New CompressedFlatFileRepositoryService(_path)
            repository.Load()
            Return repository
        End Function

        ''' <summary>
        ''' One grid row per explosive; the non-zero check keeps an empty database from passing as
        ''' equal counts.
        ''' </summary>
        <Fact>
        Public Sub OpensOnTheDefaultDatabase()
            Using window = OpenWindow()
                Dim grid = Member(Of Global.Stroma.Grid.GridControl)(window, "ExplosivesNPGridControl")
                Assert.Equal(_repository.Explosives.Count, grid.Rows.Count)
                Assert.NotEqual(0, grid.Rows.Count)
            End Using
        End Sub

        ''' <summary>
        ''' An edit typed into the detonator's editor marks the repository dirty and survives a save
        ''' and reload.
        ''' </summary>
        <Fact>
        Public Sub EditedDetonatorIsFoundAfterReopening()
            Dim detonator = _repository.Detonators.Items.First()
            Using editor As New Global.Aegis.DBAdmin.Detonator.DetonatorForm3(_global, detonator, False)
                editor.Show()
                Dim manufacturer = Member(Of Control)(editor, "ManufacturerNameTextBox")
                manufacturer.Text = "EDITED SUPPLIER"
                ' Messages are pumped so the typed text is handled before the editor is disposed.
                Application.DoEvents()
            End Using
            ' Shows the edit reached the repository, not just the text box.
            Assert.True(_repository.IsDirty)
            _repository.Save()
            ' Found by UniqueID, which survives the round trip; Single also fails on a duplicated
            ' ID.
            Assert.Equal("EDITED SUPPLIER", Reopened().Detonators.Items.Single(Function(d) d.UniqueID = detonator.UniqueID).ManufacturerName)
        End Sub

        ''' <summary>
        ''' A rock deleted from the window's grid and saved is missing from the reopened file.
        ''' </summary>
        <Fact>
        Public Sub DeletedRockIsGoneAfterSaving()
            Dim rock = _repository.Rocks.Items.First()
            Using window = OpenWindow()
                ' The selection is what the delete menu item acts on.
                Member(Of Global.Stroma.Grid.GridControl)(window, "RocksNPGridControl").SelectElement(rock)
                Click(window, "RocksDeleteToolStripMenuItem")
                Click(window, "SaveButton")
            End Using
            Assert.DoesNotContain(Reopened().Rocks.Items, Function(r) r.UniqueID = rock.UniqueID)
        End Sub

        <Fact>
        Public Sub WaveCalculatorWorksOutTheModuliOfTheRock()
            Dim rock As New Rock()
            Using calculator As New Global.Aegis.DBAdmin.Calculators.WaveRockCalculatorForm(_global, rock)
                calculator.Show()
                Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "DensityTextbox").Value = 2.7
                Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "PWaveVelocityTextbox").Value = 5000
                Dim swave = Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "SWaveVelocityTextbox")
                swave.Value = 3000
                ' Focusing the last box and then calling ValidateChildren makes the form validate
                ' its boxes, so the three values reach the calculator before it is disposed.
                swave.Focus()
                calculator.ValidateChildren()
            End Using
            ' G = ρVs² = 2700 · 3000² Pa = 24.3 GPa.
            Assert.Equal(24.3, rock.ShearModulus, 3)
        End Sub

        <Fact>
        Public Sub ModulusCalculatorWorksOutTheWaveVelocitiesOfTheRock()
            Dim rock As New Rock()
            Using calculator As New Global.Aegis.DBAdmin.Calculators.ModulusRockCalculatorForm(_global, rock)
                calculator.Show()
                Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "DensityTextbox").Value = 2.7
                ' Entered in GPa, as the worked formula below uses 60 GPa.
                Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "YoungsModulusTextbox").Value = 60
                Dim poisson = Member(Of Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)(calculator, "PoissonsRatioTextbox")
                poisson.Value = 0.25
                poisson.Focus()
                calculator.ValidateChildren()
                ' Vs² = E/2ρ(1+ν) = 60 GPa / (2 · 2700 · 1.25), and Vp² = 3Vs² when ν = 1/4.
                Assert.Equal(System.Math.Sqrt(60000000000.0 / (2 * 2700 * 1.25)), rock.SWaveVelocity, 3)
                ' Numerically Vs = √(60e9 / 6750) ≈ 2981.4 m/s, so Vp ≈ 1.732 × 2981.4 ≈ 5164 m/s.
                Assert.Equal(System.Math.Sqrt(3) * rock.SWaveVelocity, rock.PWaveVelocity, 3)
                ' A Poisson's ratio of 1/2 describes no rock: the velocities stay.
                Dim velocity = rock.SWaveVelocity
                poisson.Value = 0.5
                poisson.Focus()
                calculator.ValidateChildren()
                ' Compared exactly: the stored velocity must be left as it was, not recomputed.
                Assert.Equal(velocity, rock.SWaveVelocity)
            End Using
        End Sub

        <Fact>
        Public Sub ExplosiveCalculatorWorksOutTheExplosiveAtItsDesignDiameter()
            ' The first explosive with VOD parameters and at least one charge diameter, so it has
            ' a VOD curve to evaluate and chart.
            Dim explosive = _repository.Explosives.Items.First(Function(x) x.VODParameters IsNot Nothing AndAlso x.ChargeDiameters.Count > 0)
            ' A design diameter under the critical one is raised to it.
            Using calculator As New Global.Aegis.VODPatternCalculatorForm(_global, explosive, explosive.CriticalDiameter / 2)
                calculator.Show()
                Application.DoEvents()
                Assert.Equal(explosive.CriticalDiameter, calculator.Controller.DesignChargeDiameter)
                ' The sample velocity is read off the explosive's curve at the raised diameter,
                ' and must be positive.
                Assert.Equal(explosive.GetVOD(explosive.CriticalDiameter), calculator.Controller.SampleVelocity)
                Assert.True(calculator.Controller.SampleVelocity > 0)
                ' Its VOD chart draws the explosive's curve and marks the design diameter.
                Dim chart = Member(Of Global.Aegis.VODChart)(Member(Of Global.Aegis.ExplosiveCharts)(calculator, "chartcontrol_breaker_statistics"), "VodChart1")
                Dim series = CType(Member(Of DevComponents.DotNetBar.Charts.ChartControl)(chart, "ChartControl1").ChartPanel.ChartContainers(0), DevComponents.DotNetBar.Charts.ChartXy).ChartSeries
                Assert.Equal(1, series(1).SeriesPoints.Count)
                Assert.NotEqual(0, series(3).SeriesPoints.Count)
            End Using
        End Sub

        <Fact>
        Public Sub VODCurveEditsAreCheckedAndAnnounced()
            ' The VOD editor's controller, on a copy of the explosive, as the explosive editor's VOD button makes it.
            Dim explosive = _repository.Explosives.Items.First().Clone()
            ' The diameters go in as a new BindingList over a ToList of the explosive's list, so
            ' adding or removing rows edits that new list.
            Dim controller As New Global.Aegis.VODCurveDefinitionController(New Global.Aegis.VODBestFitManager(), explosive, New System.ComponentModel.BindingList(Of ExplosiveChargeDiameter)(explosive.ChargeDiameters.ToList()))
            ' Event names are recorded in the order the controller raises them.
            Dim announced As New List(Of String)
            AddHandler controller.VODDiameterValuesUpdated, Sub(s, e) announced.Add("diameters")
            AddHandler controller.VODCurveParametersUpdated, Sub(s, e) announced.Add("curve")
            ' The editor's critical diameter box writes to the curve: a cleared one is an error.
            explosive.VODParameters.CriticalDiameter = 0
            Assert.Equal(Global.UUBase.Common.String.Message.MessageType.ErrorMessage, controller.CriticalAndIdealErrorMessage.TypeOfMessage)
            explosive.VODParameters.UseMin = True
            ' Compared whole, so over both changes exactly one diameters event and then one curve
            ' event must have been raised, in that order.
            Assert.Equal({"diameters", "curve"}, announced)
        End Sub

        ''' <summary>
        ''' An explosive density of 5 and a JRC of 30 are out of range; each box must show the error
        ''' state and its validation object's message.
        ''' </summary>
        <Fact>
        Public Sub OutOfRangeValuesAreFlaggedWithTheEditorsMessage()
            Using editor As New Global.Aegis.DBAdmin.Explosive.ExplosiveForm3(_global, _repository.Explosives.Items.First(), _repository.Suppliers, False, False),
                  rockEditor As New Global.Aegis.DBAdmin.Ore.OreForm4(_global, _repository.Rocks.Items.First(), False, False)
                editor.Show()
                rockEditor.Show()
                Dim density = Member(Of Global.CalteNor.DoubleUnitInput3)(editor, "dui_density")
                density.BaseValue = 5
                Dim jrc = Member(Of Global.CalteNor.DoubleUnitInput3)(rockEditor, "dui_jrc")
                jrc.BaseValue = 30
                For Each box In {density, jrc}
                    Assert.Equal(Global.CalteNor.IDisplayErrorHighlight.State.Errors, box.DisplayState)
                Next
                ' The expected messages are built by the validation objects for the very values
                ' entered, so the check follows any change of wording there.
                Assert.Equal(ExplosiveValidationObject.Density_ErrorWhen_Invalid(5).MessageString, density.EndorseMessage)
                Assert.Equal(RockValidationObject.JRC_Specific(30).MessageString, jrc.EndorseMessage)
            End Using
        End Sub

        <Fact>
        Public Sub CloningADrillRigNeedsADesignerLicence()
            Dim rig = _repository.DrillRigs.Items.First()
            Dim count = _repository.DrillRigs.Count
            Using window = OpenWindow()
                Member(Of Global.Stroma.Grid.GridControl)(window, "DrillRigsNPGridControl").SelectElement(rig)
                ' Clones the rig selected in the grid, the first one.
                Click(window, "CloneToolStripMenuItem")
            End Using
            ' No licence is held here, so the clone is refused.
            Assert.Equal(count, _repository.DrillRigs.Count)
        End Sub

        ''' <summary>
        ''' A fixed pivot's hole count typed in the grid is written back to the rig when a further
        ''' pivot is added.
        ''' </summary>
        <Fact>
        Public Sub FixedPivotHoleCountTypedInItsEditorIsKept()
            Dim rig = _repository.DrillRigs.Items.First()
            Using editor As New Global.Aegis.DBAdmin.Drill.DrillForm2(_global, rig)
                editor.Show()
                ' The tab holding the fixed-pivot controls is brought to the front before they are
                ' used.
                Member(Of TabControl)(editor, "TabControl1").SelectedTab = Member(Of TabPage)(editor, "TabPage1")
                Member(Of DevComponents.DotNetBar.Controls.CheckBoxX)(editor, "UseFixedPivotsCheckBox").Checked = True
                Dim add = Member(Of DevComponents.DotNetBar.ButtonX)(editor, "AddFixedPivotButton")
                add.PerformClick()
                Dim count = DirectCast(Member(Of DevComponents.DotNetBar.SuperGrid.SuperGridControl)(editor, "FixedPivotGrid").PrimaryGrid.Rows(0), DevComponents.DotNetBar.SuperGrid.GridRow).Cells(2)
                ' BeginEdit must succeed for EditControl to be the numeric editor; EndEdit then
                ' commits its 3 to the cell.
                Assert.True(count.BeginEdit(True))
                DirectCast(count.EditControl, NumericUpDown).Value = 3
                count.EndEdit()
                ' A second pivot writes the grid back to the rig.
                add.PerformClick()
                ' The first pivot keeps 3; the second, just added, has a count of 0.
                Assert.Equal({3, 0}, rig.FixedPivots.Select(Function(p) p.MaximumHoleCount))
            End Using
        End Sub

        ''' <summary>
        ''' The manufacturer is set on the in-memory rig before the window opens, so the grid shows
        ''' it from the start.
        ''' </summary>
        <Fact>
        Public Sub DrillRigsGridShowsTheRigsManufacturer()
            Dim rig = _repository.DrillRigs.Items.First()
            rig.Manufacturer = "Rig Maker"
            Using window = OpenWindow()
                Dim rows = Member(Of Global.Stroma.Grid.GridControl)(window, "DrillRigsNPGridControl").ActualGridControl.PrimaryGrid.Rows
                ' Rows are matched by DataItem reference to the rig, not by position.
                Dim row = rows.Cast(Of DevComponents.DotNetBar.SuperGrid.GridRow)().Single(Function(r) r.DataItem Is rig)
                Assert.Equal("Rig Maker", row.Cells(2).Value)
            End Using
        End Sub

        ''' <summary>
        ''' A supplier file written through gzip and picked in the import's file dialog is added to
        ''' the database and saved with it.
        ''' </summary>
        <Fact>
        Public Sub ImportedSupplierFileIsAddedAndSaved()
            Dim supplierFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & Global.Aegis.ProjectConstants.SupplierFileExtension)
            ' Disposing the GZipStream flushes the compressed data and closes the FileStream under
            ' it, so the file is complete before the import reads it.
            Using gzs As New IO.Compression.GZipStream(New FileStream(supplierFile, FileMode.Create), IO.Compression.CompressionMode.Compress)
                Call New Supplier With {.Name = "Imported Supplier"}.Write(gzs, Global.calmeZo.Aegis.Base.Version.MostRecent)
            End Using
            Try
                Using window = OpenWindow()
                    ModalDialogs.PickFile(supplierFile)
                    Click(window, "ImportButton")
                    Click(window, "SaveButton")
                End Using
            Finally
                ' Only the source file is removed; the check below reads the saved database, which
                ' already holds the supplier.
                File.Delete(supplierFile)
            End Try
            Assert.Contains(Reopened().Suppliers.Items, Function(s) s.Name = "Imported Supplier")
        End Sub

        ''' <summary>
        ''' Every mine is exported, even one whose name holds a path separator.
        ''' </summary>
        <Fact>
        Public Sub AllMinesAreExportedWhateverTheirNames()
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                _repository.Mines.Items.First().Name = "North/South"
                Using window = OpenWindow()
                    ' The folder as the folder dialog leaves it, then OK; then the message that the export is complete.
                    ModalDialogs.Answer(Function(f) TypeOf ModalDialogs.DialogOf(f) Is FolderBrowserDialog,
                                        Sub(f)
                                            ' The chosen folder is written into the dialog's
                                            ' private selectedPath field, and the dialog's form is
                                            ' then closed with OK.
                                            GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ModalDialogs.DialogOf(f), folder)
                                            f.DialogResult = DialogResult.OK
                                        End Sub)
                    ' Both answers are registered before the click that raises the dialogs, since
                    ' that click waits on each modal dialog in turn.
                    ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Close())
                    Click(window, "ExportAllMinesMenuItem")
                End Using
                ' The slash is dropped from the file name: North/South is exported as NorthSouth.
                Assert.True(File.Exists(Path.Combine(folder, "NorthSouth" & Global.Aegis.ProjectConstants.MineFileExtension)))
            Finally
                ' Removes the folder and every file exported into it.
                Directory.Delete(folder, True)
            End Try
        End Sub

    End Class

End Namespace
