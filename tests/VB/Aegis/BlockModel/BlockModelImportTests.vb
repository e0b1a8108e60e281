Imports System.IO
Imports System.Reflection
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry

Namespace Aegis.BlockModel

    ''' <summary>
    ''' A Datamine block model imported from the ribbon (importBlockModelButton) on fresh settings, its file picked in
    ''' the dialog the import window opens, in metres; then shown as the grade field and meshed at an iso-value.
    ''' </summary>
    Public Class BlockModelImportTests
        Implements IDisposable

        Private ReadOnly _file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dm")

        Public Sub Dispose() Implements IDisposable.Dispose
            File.Delete(_file)
        End Sub

        ''' <summary>A model of 3 by 3 by 3 blocks of 2 m from (100, 200, 0): grade 5 in the middle block, 1 elsewhere.</summary>
        Private Sub Import(window As MainWindow.RibbonWindow)
            Dim blocks = Enumerable.Range(0, 27).ToDictionary(Function(ijk) ijk, Function(ijk) {If(ijk = 13, 5.0, 1.0)})
            Call New BlockModelFile(_file, 100, 200, 0, 2, 3, 3, 3, {"CU"}, blocks).write()
            ModalDialogs.PickFile(_file)
            Dim form = window.Click(Of Global.Aegis.BlockModelImport)("importBlockModelButton")
            DirectCast(form.Controls.Find("metricRadioButton", True).Single(), RadioButton).Checked = True
            form.GetType().GetMethod("OkButton_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
        End Sub

        <Fact>
        Public Sub ImportedModelHoldsEachBlocksGrade()
            Using window As New MainWindow.RibbonWindow()
                Import(window)
                Dim model = window.Settings.ActiveProject.BlockModel
                Assert.Equal({100.0, 200.0, 0.0, 2.0, 3, 3, 3}, New Object() {model.Origin.X, model.Origin.Y, model.Origin.Z, model.DefaultSize.X, model.NX, model.NY, model.NZ})
                Assert.Equal(Enumerable.Range(0, 27).Select(Function(i) If(i = 13, 5.0F, 1.0F)), model.GetScalarField(0))
            End Using
        End Sub

        ''' <summary>
        ''' The mesh command starts off (it follows the grade field being shown, and a read-only window, with no licence,
        ''' leaves it so); shown, the grade field is the project's field, and the mesh window meshes it at the iso-value typed,
        ''' round the rich block.
        ''' </summary>
        <Fact>
        Public Sub GradeFieldIsMeshedOnceShown()
            Using window As New MainWindow.RibbonWindow()
                Import(window)
                Assert.False(window.Item(Of ButtonItem)("meshGradeFieldButton").Enabled)
                window.Item(Of ButtonItem)("showGradeFieldButton").RaiseClick()
                Assert.NotNull(window.Settings.ActiveProject.Field)

                ' The window starts at an iso-value of 0, below the field's boundary: when its box is left the program
                ' says so (a message box) and moves the value just above the boundary.
                Dim belowBoundary = ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Close())
                Dim form = window.Click(Of Global.Aegis.MeshProjectFieldForm)("meshGradeFieldButton")
                Dim ok = form.Controls.Find("okButton", True).Single()
                TestUIThread.Enter()
                DirectCast(form.Controls.Find("isoValueNumericTextBox", True).Single(), Global.CalteNor.Common.BindingComponents.NumericTextBox).Value = 3
                form.GetType().GetMethod("isoValueNumericTextBox_Validated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
                Assert.True(TestUIThread.WaitFor(Function() ok.Enabled))
                belowBoundary.Dispose()
                form.GetType().GetMethod("OK_Button_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})

                Dim box = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Last().BoundingBox
                ' Half way between the rich block's centre (103, 203, 3) and its neighbours' (2 m off).
                Assert.Equal({102.0, 202.0, 2.0, 104.0, 204.0, 4.0}, {box.Item1.X, box.Item1.Y, box.Item1.Z, box.Item2.X, box.Item2.Y, box.Item2.Z}.Select(Function(v) Math.Round(v, 1)))
            End Using
        End Sub

    End Class

End Namespace
