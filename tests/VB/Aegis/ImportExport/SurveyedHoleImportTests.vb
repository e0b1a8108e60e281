Imports System.IO
Imports System.Reflection
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project

Namespace Aegis.ImportExport

    ''' <summary>
    ''' Surveyed holes imported from a file by the window the main window's "File Import" command
    ''' opens (SurveyedHoles_FileImportForm2 for the active ring set), the file as its Browse button
    ''' hands it on, the import accepted with OK.
    ''' </summary>
    Public Class SurveyedHoleImportTests
        Implements IDisposable

        ''' <summary>
        ''' Private members are reached through reflection, so every call that invokes a form's
        ''' handler or its LoadFiles method passes these flags.
        ''' </summary>
        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        ''' <summary>
        ''' Each test instance gets its own folder under the temp path; Dispose deletes it
        ''' recursively, so files written by one test never meet another's.
        ''' </summary>
        Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

        Shared Sub New()
            ' The shared constructor runs once before any instance exists, so every test in the
            ' class sees the same scenario prefix.
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
        End Sub

        ''' <summary>
        ''' The header "ring,hole,x,y,z" is written first, then each record as one line. The name is
        ''' always survey.csv, so a second call in the same test overwrites the first file.
        ''' </summary>
        Private Function SurveyFile(ParamArray records As String()) As String
            Directory.CreateDirectory(_folder)
            Dim file = Path.Combine(_folder, "survey.csv")
            IO.File.WriteAllLines(file, {"ring,hole,x,y,z"}.Concat(records))
            Return file
        End Function

        ''' <summary>Settings whose project's active ring set (with its drill rig) holds ring R1 of three vertical holes 10 m long.</summary>
        Private Shared Function NewSettings() As Global.Aegis.GlobalSettings
            ' The drive path runs from (0,-1,0) to (0,10,0), and the ring's plane is the y = 0
            ' plane with normal (0,1,0).
            Dim project As New AegisProject()
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, String.Empty, New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""), New DrillRig("R", "Rig", 1.8, 20, 1.6))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim ring As New Ring("R1") With {.plane = New Plane3(New Point3(0, 0, 0), New Vector3(0, 1, 0))}
            ' Each hole is vertical, from z = 0 to z = 10, at x = 0, 2 and 4. For i = 1 this gives
            ' H2, with its collar at (2,0,0) and its toe at (2,0,10); the tests compare surveyed
            ' toes against these values.
            For i As Integer = 0 To 2
                ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, 0, 0), New Point3(i * 2.0, 0, 10)}), 0.045))
            Next
            ring.PivotPoints.Add(New Point3(2, 0, -1.5))
            Dim entity As New Global.Aegis.RingEntity(ringSet, ring) With {
                .LoadingParameters = New Global.UUBase.RingGeneration.LoadingParameters(), .PrimingParameters = New Global.UUBase.RingGeneration.PrimingParameters()}
            ' The ring reaches the ring set through the add command rather than a direct list add.
            ' The ring set becomes active only after that, which is the ring set both import forms
            ' work on.
            Call New Global.Aegis.AddRingsToRingsetCommand({entity}, ringSet).Execute()
            project.ActiveScenario.ActiveRingSet = ringSet
            Return New Global.Aegis.GlobalSettings() With {.ActiveProject = project}
        End Function

        Private Shared Sub Import(form As Global.Aegis.SurveyedHoles_FileImportForm2, file As String)
            ' The file array is wrapped in an object array, so LoadFiles receives it as its single
            ' string-array argument, as from Browse.
            form.GetType().GetMethod("LoadFiles", Flags).Invoke(form, {New String() {file}})
        End Sub

        <Fact>
        Public Sub SurveyedHolesFromAFileLandInANewScenarioOfTheProject()
            Dim settings = NewSettings()
            Dim project = settings.ActiveProject
            ' Hole H2 was drilled 0.5 m off its plan; H3 was not drilled.
            Dim file = SurveyFile("R1,H1,0,0,0", "R1,H1,0,0,10", "R1,H2,2,0,0", "R1,H2,2.5,0,10")
            Using form As New Global.Aegis.SurveyedHoles_FileImportForm2(settings)
                Import(form, file)
                Assert.Equal({file}, form.Filenames)
                form.GetType().GetMethod("OkButton_Click", Flags).Invoke(form, {form, EventArgs.Empty})
            End Using
            ' The original scenario is kept, so the new one makes two. It is taken as the last
            ' scenario below.
            Assert.Equal(2, project.Scenarios.Count)
            Dim surveyed = project.Scenarios.Last().RingSets.Single()
            Assert.Equal(Global.Aegis.RingSet.SourceType.Surveyed, surveyed.Source)
            Dim holes = surveyed.RingEntities.Single().Ring.Holes
            ' H2's toe comes from its second record (2.5, 0, 10), not from the plan's (2, 0, 10).
            Assert.True(holes.Single(Function(h) h.Id = "H2").Toe.EffectivelyEquals(New Point3(2.5, 0, 10), 0.000001))
            ' The planned ring set stays as it was.
            Assert.True(project.Scenarios.First().RingSets.Single().RingEntities.Single().Ring.Holes(1).Toe.EffectivelyEquals(New Point3(2, 0, 10), 0.000001))
        End Sub

        <Fact>
        Public Sub DotDecimalsAreReadAsSuchWhereTheMachineWritesACommaDecimal()
            Dim settings = NewSettings()
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' With de-DE the comma is the decimal separator, so reading "2.5" by the current
            ' culture would not give 2.5.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Using form As New Global.Aegis.SurveyedHoles_FileImportForm2(settings)
                    Import(form, SurveyFile("R1,H2,2,0,0", "R1,H2,2.5,0,10"))
                    form.GetType().GetMethod("OkButton_Click", Flags).Invoke(form, {form, EventArgs.Empty})
                End Using
            Finally
                ' The culture is restored in Finally, so a failure inside the form still leaves
                ' the thread as it was for the tests that follow.
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            Dim holes = settings.ActiveProject.Scenarios.Last().RingSets.Single().RingEntities.Single().Ring.Holes
            Assert.True(holes.Single(Function(h) h.Id = "H2").Toe.EffectivelyEquals(New Point3(2.5, 0, 10), 0.000001))
        End Sub

        <Fact>
        Public Sub AFileWhoseExtensionIsInCapitalsIsRead()
            Dim file = Path.Combine(_folder, "SURVEY.CSV")
            ' SurveyFile runs first and creates the folder, so the move has somewhere to go. The
            ' file then keeps its records under an upper-case name and extension.
            IO.File.Move(SurveyFile("R1,H1,0,0,0", "R1,H1,0,0,10"), file)
            Using form As New Global.Aegis.SurveyedHoles_FileImportForm2(NewSettings())
                Import(form, file)
                Assert.Equal({file}, form.Filenames)
            End Using
        End Sub

        <Fact>
        Public Sub AFileWithABadRecordIsRefusedWithTheProgramsMessage()
            Dim settings = NewSettings()
            Dim file = SurveyFile("R1,H1,0,0,0", "R1,H1,zero,0,10")
            Dim shown As New List(Of String)
            ' The message box is modal, owned by the window: a timer of the same thread notes and closes it.
            Using form As New Global.Aegis.SurveyedHoles_FileImportForm2(settings), timer As New Timer() With {.Interval = 50}
                ' The Tick handler runs on this thread while the modal box pumps messages. It
                ' records the name of each form owned by the import window, then closes it, which
                ' lets LoadFiles return.
                AddHandler timer.Tick, Sub()
                                           For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Owner Is form).ToList()
                                               shown.Add(box.GetType().Name)
                                               box.Close()
                                           Next
                                       End Sub
                timer.Start()
                Import(form, file)
                ' The timer is stopped as soon as the import returns, so no later owned window is
                ' closed by it.
                timer.Stop()
                ' An empty Filenames list shows the file was not accepted.
                Assert.Empty(form.Filenames)
            End Using
            Assert.Contains(shown, Function(name) name.Contains("MessageBox"))
        End Sub

        ''' <summary>Surveyed rings, and holes of a ring, that share a name (as from several files) are given names of their own before matching.</summary>
        <Fact>
        Public Sub SurveyedRingsAndHolesOfOneNameAreGivenNamesOfTheirOwn()
            Dim surveyed As New Global.Aegis.RingSet("Survey", Global.Aegis.RingSet.SourceType.Surveyed)
            For i As Integer = 1 To 3
                ' All three rings get the same name, R1, and each gets one hole named H1.
                Dim ring As New Ring("R1")
                ring.Holes.Add(New Hole("H1", New Polyline({New Point3(i, 0, 0), New Point3(i, 0, 10)}), 0.045))
                surveyed.RingEntities.Add(New Global.Aegis.RingEntity(ring))
            Next
            For Each x In {5.0, 6.0}
                ' Ring 0 ends with three holes named H1, at x = 1, 5 and 6.
                surveyed.RingEntities(0).Ring.Holes.Add(New Hole("H1", New Polyline({New Point3(x, 0, 0), New Point3(x, 0, 10)}), 0.045))
            Next
            ' The renaming must come to an end.
            Assert.True(Threading.Tasks.Task.Run(AddressOf surveyed.EnforceUniqueRingAndHoleIDs).Wait(10000))
            ' Three rings and three holes in ring 0 must all end with distinct IDs.
            Assert.Equal(3, surveyed.RingEntities.Select(Function(r) r.Id).Distinct().Count())
            Assert.Equal(3, surveyed.RingEntities(0).Ring.Holes.Select(Function(h) h.Id).Distinct().Count())
        End Sub

        ''' <summary>The manual import (the main window's "Manual Import" command, for the active ring set): a hole's drilled length typed in.</summary>
        <Fact>
        Public Sub ManuallyEnteredLengthLandsInANewScenarioOfTheProject()
            Dim settings = NewSettings()
            Dim project = settings.ActiveProject
            Using form As New Global.Aegis.SurveyedHoles_ManualImportForm2(settings, project.ActiveScenario.ActiveRingSet)
                ' The form is never shown, so its Shown handler is invoked by hand before
                ' Controller's rows are read.
                form.GetType().GetMethod("SurveyedHoles_ManualImportForm_Shown", Flags).Invoke(form, {form, EventArgs.Empty})
                form.Controller.EntryType = Global.Aegis.SurveyedHoles_ManualImportForm2.EntryType.Length
                ' The length is typed for H2 only; the other rows keep their values.
                form.Controller.Rows.Single(Function(r) r.HoleName = "H2").NewLength = 8
                form.GetType().GetMethod("OkButton_Click", Flags).Invoke(form, {form, EventArgs.Empty})
            End Using
            Assert.Equal(2, project.Scenarios.Count)
            Dim hole = project.Scenarios.Last().RingSets.Single().RingEntities.Single().Ring.Holes.Single(Function(h) h.Id = "H2")
            Assert.True(hole.IsSurveyed)
            ' H2's collar is (2,0,0) and the hole is vertical, so a drilled length of 8 places its
            ' toe at (2,0,8).
            Assert.True(hole.Toe.EffectivelyEquals(New Point3(2, 0, 8), 0.000001))
        End Sub

    End Class

End Namespace
