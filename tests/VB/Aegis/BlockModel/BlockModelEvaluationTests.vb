Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Aegis.BlockModel

    ''' <summary>
    ''' Block-model evaluation of the rings' volumes (the steps of Main's BlockModelEvaluationButton workflow): the
    ''' evaluate step without a block-model evaluation licence, in its volume mode; the block model evaluated by the
    ''' evaluator program the program runs beside itself; and the connect-rings step's options.
    ''' </summary>
    Public Class BlockModelEvaluationTests

        ''' <summary>
        ''' Two rings get one box mesh each; once the evaluate control has set the controller up,
        ''' EvaluateMeshes gives each ring a volume and a tonnage equal to density times volume.
        ''' </summary>
        <Fact>
        Public Sub EachRingGetsTheVolumeAndTonnageOfItsMeshesWithoutAnEvaluationLicence()
            ' The results are looked up by these names through each ring's Id, so the two must
            ' differ or ToDictionary throws on the duplicate key.
            Dim first As New Global.Aegis.RingEntity(New Ring("R1"))
            Dim second As New Global.Aegis.RingEntity(New Ring("R2"))
            Dim controller As New Global.Aegis.BlockModelEvaluateRingsController()
            ' One mesh per ring, which is what lets each ring's result list be read with Single
            ' below.
            controller.MeshAssignments = New Dictionary(Of Global.Aegis.AegisMesh, Global.Aegis.RingEntity) From {
                {New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 1, 10)), Color.Red, "R1 volume"), first},
                {New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 3, 0), New Point3(1, 4, 3)), Color.Blue, "R2 volume"), second}}
            controller.RingColors = New Dictionary(Of Global.Aegis.RingEntity, Color) From {{first, Color.Red}, {second, Color.Blue}}
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            ' The form and the control are both disposed before the evaluation, so only the state
            ' Initialize left on the controller carries on.
            Using host As New Form(), control As New Global.Aegis.BMEvaluateControl()
                host.Controls.Add(control)
                host.Show()
                control.Initialize(settings, controller)
            End Using
            ' With no evaluation licence held, Initialize must leave calculation mode 2; the
            ' volumes and tonnages below are checked in that mode.
            Assert.Equal(2, controller.CalculationMode)
            controller.DefaultDensity = 2.7

            controller.EvaluateMeshes()

            Dim results = controller.BlockModelEvaluation.Evaluations.ToDictionary(Function(r) r.AssociatedItem.Id, Function(r) r.MeshResultsList.Single())
            ' The box from (0, 0, 0) to (2, 1, 10) is 2 × 1 × 10 = 20, and 20 × 2.7 = 54; rounding
            ' to six places absorbs floating-point error.
            Assert.Equal({20.0, 54.0}, {results("R1").Volume, results("R1").Tonnage}.Select(Function(v) Math.Round(v, 6)))
            ' The box from (0, 3, 0) to (1, 4, 3) is 1 × 1 × 3 = 3, and 3 × 2.7 = 8.1.
            Assert.Equal({3.0, 8.1}, {results("R2").Volume, results("R2").Tonnage}.Select(Function(v) Math.Round(v, 6)))
        End Sub

        ''' <summary>
        ''' The evaluation against a block model (EvaluationManager, the evaluate step's block-model mode, in a metric
        ''' project): each mesh gets the mean grade of the blocks inside it from the evaluator's results.
        ''' </summary>
        <Fact>
        Public Sub EvaluatorGivesEachMeshTheMeanGradeOfTheBlocksInsideIt()
            ' A fresh GUID-named folder holds the model file and is also the folder handed to the
            ' manager; the Finally removes it.
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                Dim model = Path.Combine(folder, "model.dm")
                ' Four blocks of size 1 in a row along X from the origin, so IJK i spans x from i
                ' to i + 1, with CU grades 1, 3, 10 and 20.
                Call New BlockModelFile(model, 0, 0, 0, 1, 4, 1, 1, {"CU"}, New Dictionary(Of Integer, Double()) From {{0, {1.0}}, {1, {3.0}}, {2, {10.0}}, {3, {20.0}}}).write()
                ' The first box, x 0 to 2, holds blocks 0 and 1; the second, x 2 to 4, holds
                ' blocks 2 and 3.
                Dim meshes As IEnumerable(Of UU_CAD.CADMesh) = {
                    New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 1, 1)), Color.Red, "R1 volume"),
                    New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(2, 0, 0), New Point3(4, 1, 1)), Color.Blue, "R2 volume")}
                Dim manager As New Global.Aegis.BlockModelEvaluation.EvaluationManager(model, folder) With {.TriangleIDFieldName = "TriangleID", .IsMetric = True}
                Dim result As ComponentModel.RunWorkerCompletedEventArgs = Nothing
                AddHandler manager.RunWorkerCompleted, Sub(sender, e) result = e
                TestUIThread.Enter()
                manager.RunWorkerAsync(Tuple.Create(meshes, CType({"CU"}, IEnumerable(Of String)), 2.7))
                ' If WaitFor returns False the test fails here, rather than with a null reference
                ' on result below.
                Assert.True(TestUIThread.WaitFor(Function() result IsNot Nothing))

                ' Error holds any exception the background work threw, so Nothing means it ran
                ' through.
                Assert.Null(result.Error)
                ' Results are indexed in mesh order: (1 + 3) / 2 = 2 for the first box, (10 + 20)
                ' / 2 = 15 for the second.
                Assert.Equal({2.0, 15.0}, {manager.EvaluationResults(0)("CU"), manager.EvaluationResults(1)("CU")})
            Finally
                Directory.Delete(folder, True)
            End Try
        End Sub

        ''' <summary>The connect-rings step's options (as CreateConnectRingOutlinesWorkflow sets it up) show and set its outline settings.</summary>
        <Fact>
        Public Sub ConnectRingsOptionsShowAndSetTheOutlineSettings()
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Dim outline As New Global.Aegis.GenerateRingOutlineController() With {.ExtendToMesh = True}
            Using host As New Form(), options As New Global.Aegis.BridgeRingOutlinesControl()
                host.Controls.Add(options)
                host.Show()
                options.Initialize(New Global.Aegis.BridgeRingOutlinesController() With {.GenerateOutlineController = outline}, settings)
                Assert.True(DirectCast(options.Controls.Find("cb_wireframe_enable", True).Single(), CheckBox).Checked)
                DirectCast(options.Controls.Find("cb_include_slot", True).Single(), CheckBox).Checked = True
                Assert.True(outline.IncludeSlot)
            End Using
        End Sub

    End Class

End Namespace
