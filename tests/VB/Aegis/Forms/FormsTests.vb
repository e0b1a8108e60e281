Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project

Namespace Aegis.Forms

    ''' <summary>
    ''' Forms, states and tools of the main window through their own classes, on a project made for the purpose:
    ''' ring selection and deletion of several rings, a tool state begun and ended from its button, a scenario
    ''' comparison created and worked out, a mesh voxelized, an exception kept in a file and read back.
    ''' </summary>
    Public Class FormsTests

        ''' <summary>A ring of two vertical holes 10 m long in the plane y = const.</summary>
        Private Shared Function NewRing(id As String, y As Double) As Ring
            ' The plane goes through (0, y, 0) with its normal along y, so it holds both holes,
            ' which also lie at that y.
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 1
                ' H1 stands at x = 0 and H2 at x = 2, each running from z = 0 to z = 10.
                ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, y, 0), New Point3(i * 2.0, y, 10)}), 0.045))
            Next
            Return ring
        End Function

        ''' <summary>Settings whose active project has one ring set of four rings, the second selected.</summary>
        Private Shared Function NewSettings(ByRef ringSet As Global.Aegis.RingSet) As Global.Aegis.GlobalSettings
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = New AegisProject()
            ringSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated)
            settings.ActiveProject.ActiveScenario.RingSets.Add(ringSet)
            ' The set is added to the active scenario's list and also made its active ring set.
            settings.ActiveProject.ActiveScenario.ActiveRingSet = ringSet
            For i As Integer = 1 To 4
                ' This makes rings R1 to R4 at y = 3, 6, 9 and 12, each wrapped in an entity that
                ' refers back to the set.
                ringSet.RingEntities.Add(New Global.Aegis.RingEntity(ringSet, NewRing("R" & i, i * 3.0)))
            Next
            ' Index 1 is R2: the active ring from which the selection test counts.
            ringSet.SelectedRing = ringSet.RingEntities(1)
            Return settings
        End Function

        <Fact>
        Public Sub RingSelectionCountsBeforeAndAfterTheActiveRing()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            ' Only the ring set is used here; the returned settings are dropped.
            NewSettings(ringSet)
            Using control As New Global.Aegis.MultiRingSelectionControl()
                control.RingSet = ringSet
                ' "Before" includes the active ring itself: R1 and R2.
                control.SelectBeforeActive()
                Assert.Equal({"R1", "R2"}, control.Rings.Select(Function(r) r.Id))
                ' "After" also includes R2, and it replaces the earlier selection instead of
                ' adding to it.
                control.SelectAfterActive()
                Assert.Equal({"R2", "R3", "R4"}, control.Rings.Select(Function(r) r.Id))
                ' These are the rings at zero-based positions 0 and 2.
                control.SelectEven()
                Assert.Equal({"R1", "R3"}, control.Rings.Select(Function(r) r.Id))
                ' Inverting {R1, R3} leaves the other two rings.
                control.InvertSelection()
                Assert.Equal({"R2", "R4"}, control.Rings.Select(Function(r) r.Id))
            End Using
        End Sub

        <Fact>
        Public Sub DeletingSeveralRingsRemovesOnlyTheCheckedOnes()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            Dim settings = NewSettings(ringSet)
            Using form As New Global.Aegis.DeleteMultipleRings(settings, False)
                form.Show()
                ' Processing the pending messages lets the shown form finish loading before it is
                ' closed.
                Application.DoEvents()
                ' The active ring is checked at first; OK closes the form with its confirmation answered yes.
                form.DialogResult = DialogResult.OK
                form.Close()
            End Using
            ' Only R2, the active ring, is gone; the remaining rings keep their order.
            Assert.Equal({"R1", "R3", "R4"}, ringSet.RingEntities.Select(Function(r) r.Id))
        End Sub

        <Fact>
        Public Sub ToolStateBegunFromItsButtonEndsOnTheSecondClick()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            ' Only the settings are given; the manager's other two arguments are Nothing.
            Dim manager As New Global.Aegis.StateManager(Nothing, NewSettings(ringSet), Nothing)
            Dim button As New DevComponents.DotNetBar.ButtonItem("tool")
            Dim ended As New List(Of Global.Aegis.UIState)
            AddHandler manager.StateEnded, Sub(s) ended.Add(s)
            ' attach and CurrentState are Friend: the main window's own code reaches them, the test through reflection.
            Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            ' Attaching the null state to the button makes each click of the button start or end
            ' that state.
            GetType(Global.Aegis.StateManager).GetMethod("attach", flags).Invoke(manager, {Global.Aegis.NullState.getInstance(), button})
            Dim current = Function() GetType(Global.Aegis.StateManager).GetProperty("CurrentState", flags).GetValue(manager)

            ' The first click makes the null state current and checks the button.
            button.RaiseClick()
            Assert.Same(Global.Aegis.NullState.getInstance(), current())
            Assert.True(button.Checked)
            ' The second click ends it: no current state and an unchecked button.
            button.RaiseClick()
            Assert.Null(current())
            Assert.False(button.Checked)
            ' StateEnded was raised exactly once, with the state that ended.
            Assert.Equal({Global.Aegis.NullState.getInstance()}, ended)
        End Sub

        ''' <summary>Gives the scenario one blast whose break is the box from (x0, 0, 0) to (x0 + 4, 4, 4).</summary>
        Private Shared Sub AddBlastWithBreak(scenario As Global.Aegis.Scenario, x0 As Double)
            ' The blast's name is built from the scenario's ID, so each scenario gets its own
            ' blast name.
            Dim blast As New Global.Aegis.Blast("B-" & scenario.ID)
            scenario.Blasts.Add(blast)
            blast.BreakMesh = New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(x0, 0, 0), New Point3(x0 + 4, 4, 4)), "break " & scenario.ID)
        End Sub

        <Fact>
        Public Sub ComparisonCreatedFromTheFormIsWorkedOutOnItsGrid()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            Dim settings = NewSettings(ringSet)
            Dim right As New Global.Aegis.Scenario("Right")
            settings.ActiveProject.Scenarios.Add(right)
            AddBlastWithBreak(settings.ActiveProject.ActiveScenario, 0)
            ' The left break spans x = 0 to 4 and the right break spans x = 2 to 6, so they share
            ' x = 2 to 4, which is half of each box.
            AddBlastWithBreak(right, 2)
            Using form As New Global.Aegis.CreateComparisonForm2(settings)
                ' The blasts of the active scenario on the left, those of the other scenario on the right.
                form.SetSelection("L-R", settings.ActiveProject.ActiveScenario.Blasts, right.Blasts)
                ' Creating the comparison also adds it to the project's comparisons.
                Dim comparison = form.CreateComparison()
                Assert.Same(comparison, settings.ActiveProject.Comparisons.Single())
                ' The 0.5 m resolution is set before Compare, which builds the grids at that cell
                ' size.
                comparison.Resolution = 0.5
                comparison.Compare(CancellationToken.None)

                Assert.True(comparison.UpToDate)
                ' The boxes overlap by half: the shared part and each side's own part are alike.
                Assert.InRange(comparison.IntersectionGrid.SolidCount, 1, Integer.MaxValue)
                ' Because the overlap is symmetric, each side has as many cells of its own as the
                ' other.
                Assert.Equal(comparison.LeftMinusRightCount, comparison.RightMinusLeftCount)
                ' As solids, the boxes share 32 m³ of a 96 m³ union, about 33 %; the range allows
                ' for cells rounded at the faces.
                Assert.InRange(comparison.MatchPercent, 20, 45)
                ' The comparison table's intersection columns show the shared part: its cells and their volume (0.5 m cells).
                Dim both = comparison.IntersectionGrid.SolidCount
                Dim column As New Global.Aegis.ComparisonTableHeader() With {.ColumnValue = Global.Aegis.ComparisonTableHeader.TableField.IntersectionVoxelCount}
                Assert.Equal(both.ToString(), column.getValue(comparison, True))
                column.ColumnValue = Global.Aegis.ComparisonTableHeader.TableField.IntersectionVolume
                ' Each 0.5 m cell holds 0.125 m³, so, for example, 256 shared cells give 32 m³.
                Assert.Equal(column.formatColumnValue(both * 0.125, True), column.getValue(comparison, True))

                Using saved As New MemoryStream()
                    ' The comparison is written in the most recent format and rewound so that Read
                    ' starts at the beginning.
                    comparison.Write(saved, calmeZo.Aegis.Base.Version.MostRecent)
                    saved.Position = 0
                    ' Starting from an empty ID shows that Read restores the written ID.
                    Dim read As New Global.Aegis.Comparison("")
                    read.Read(saved)
                    Assert.Equal(comparison.ID, read.ID)
                    Assert.Equal(0.5, read.Resolution)
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub ComparisonWithoutBlastsOnASideIsRefused()
            ' Both sides are given empty arrays of blasts.
            Dim comparison As New Global.Aegis.Comparison("empty") With {.LeftBlasts = {}, .RightBlasts = {}}
            Assert.Throws(Of Global.Aegis.Comparison.ComparisonException)(Sub() comparison.Compare(CancellationToken.None))
        End Sub

        <Fact>
        Public Sub VoxelizedBoxKeepsItsVolume()
            Dim box As New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 0, 0), New Point3(6, 6, 6)), "box")
            Dim voxelizer As New Global.Aegis.VoxelizeMeshController(Nothing, box) With {.VoxelEdgeLength = 0.5, .NumRelaxationIterations = 0}
            Dim result = voxelizer.Voxelize(CancellationToken.None)
            ' The result is named after the mesh's name with " CMS" added.
            Assert.Equal("box CMS", result.Id)
            ' The 6 m box holds 216 m³; the range allows for cells gained or lost at its surface.
            Assert.InRange(result.Volume, 150.0, 260.0)
        End Sub

        <Fact>
        Public Sub PointPropertiesShowThePointAndKeepTheNameTypedOnOk()
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = New AegisProject()
            ' Point P1 at (1, 2, 3); the last two arguments are passed as they stand.
            Dim point As New Global.calmeZo.Aegis.UI.Assets.PointAsset("P1", 1, 2, 3, "stope4.dm", "stope4")
            settings.ActiveProject.PointAssets.Add(point)
            Using form As New Global.Aegis.Forms.Properties_Forms.PointProperties(settings, point)
                form.Show()
                Application.DoEvents()
                Dim nameBox = form.Controls.Find("txtb_name", True).Single()
                Assert.Equal("P1", nameBox.Text)
                ' A newly added point shows as visible.
                Assert.True(DirectCast(form.Controls.Find("SwitchButtonVisible", True).Single(), DevComponents.DotNetBar.Controls.SwitchButton).Value)
                nameBox.Text = "Survey mark"
                ' OK applies the typed name to the point and closes and disposes the form.
                DirectCast(form.Controls.Find("btn_ok", True).Single(), DevComponents.DotNetBar.ButtonX).PerformClick()
                Assert.True(form.IsDisposed)
                Assert.Equal("Survey mark", point.Name)
            End Using
        End Sub

        <Fact>
        Public Sub NotificationLabelShowsTheIconOfAnImageSetBeforeItsSize()
            Using label As New Global.Aegis.NotificationLabel()
                ' TextLabel is not public, so the test reads it through reflection.
                Dim text = DirectCast(label.GetType().GetProperty("TextLabel", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(label), DevComponents.DotNetBar.LabelX)
                Dim designed = text.Image
                label.Image = Global.Aegis.NotificationLabel.ImageType.Errors
                ' The error icon replaces the designer's warning icon, at the designer's size.
                Assert.NotSame(designed, text.Image)
                Assert.Equal(designed.Size, text.Image.Size)
            End Using
        End Sub

        <Fact>
        Public Sub ExceptionKeptInAFileIsReadBack()
            Dim handler As Global.Aegis.Common.ExceptionHandler
            Try
                ' The exception is thrown and caught so that it carries a real stack trace, one
                ' that names this test method, as checked below.
                Throw New InvalidOperationException("ring set lost")
            Catch ex As InvalidOperationException
                handler = New Global.Aegis.Common.ExceptionHandler(ex, Nothing, Nothing)
            End Try
            handler.UserComment = "after moving rings"
            Using file As New MemoryStream()
                ' Written to the stream and then rewound, so that the stream constructor reads it
                ' from the start.
                handler.WriteToStream(file)
                file.Position = 0
                Dim read As New Global.Aegis.Common.ExceptionHandler(file)
                Assert.Equal("ring set lost", read.ExceptionMessage)
                Assert.Equal(GetType(InvalidOperationException).FullName, read.ExceptionType)
                Assert.Equal("after moving rings", read.UserComment)
                Assert.Contains("ExceptionKeptInAFileIsReadBack", read.StackTrace)
                ' The handler was made with Nothing for its other arguments, so no project comes
                ' back.
                Assert.Null(read.CurrentProject)
            End Using
        End Sub

    End Class

End Namespace
