Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Aegis.MainWindow

    ''' <summary>
    ''' The main window shown as the start shows it, on a project made for the ribbon's jobs: a void wireframe and
    ''' one ring set (with the database's first drill rig and a reference line) of two rings of three holes
    ''' charged with ANFO, active with its first ring.
    ''' </summary>
    Friend NotInheritable Class RibbonWindow
        Implements IDisposable

        Public ReadOnly Settings As New Global.Aegis.GlobalSettings()
        Public ReadOnly Main As Global.Aegis.Main
        Public ReadOnly Rig As DrillRig
        Public ReadOnly RingSet As Global.Aegis.RingSet
        Public ReadOnly Mesh As Global.Aegis.AegisMesh

        ''' <summary>A licence given is held before the window is made (as the start's licence set-up leaves it).</summary>
        Public Sub New(Optional license As Global.UUBase.Licensing.Entities.AegisLicense = Nothing)
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
            If license IsNot Nothing Then Settings.SetLicense(license)
            Main = New Global.Aegis.Main(Settings)
            Main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            Main.FlatFileRepository.Load()
            Settings.ActiveRepository = Main.FlatFileRepository
            Main.Show()
            Rig = Main.FlatFileRepository.DrillRigs.Items(0)

            Dim project = Settings.CreateDefaultProject()
            Mesh = New Global.Aegis.AegisMesh(Global.UUBase.Common.Math.Geometry.Mesh.CreateBox(New Point3(-5, -5, -5), New Point3(10, 10, 15)), Color.Gray, "Stope") With {.Type = Global.Aegis.AegisMesh.MeshType.Void}
            project.CADMeshes.Add(Mesh)
            RingSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""), drill:=Rig)
            project.ActiveScenario.RingSets.Add(RingSet)
            Dim rings As New List(Of Global.Aegis.RingEntity)
            For r = 0 To 1
                Dim ring As New Ring("R" & (r + 1)) With {.plane = New Plane3(New Point3(0, r * 3.0, 0), New Vector3(0, 1, 0))}
                For i = 0 To 2
                    Dim hole As New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, r * 3.0, 0), New Point3(i * 2.0, r * 3.0, 10)}), 0.045)
                    hole.Charges.Add(New Charge(hole.Polyline.CloneSection(2.0, 9.0), New Explosive("ANFO", "ANFO", 850, 3.7, Nothing), 0.04))
                    ring.Holes.Add(hole)
                Next
                rings.Add(New Global.Aegis.RingEntity(RingSet, ring) With {
                    .LoadingParameters = New Global.UUBase.RingGeneration.LoadingParameters() With {.Explosive = New Explosive("ANFO", "ANFO", 850, 3.7, Nothing), .ChargeRadius = 0.04},
                    .PrimingParameters = New Global.UUBase.RingGeneration.PrimingParameters()})
            Next
            Dim add As New Global.Aegis.AddRingsToRingsetCommand(rings, RingSet)
            add.Execute()
            Settings.ActiveProject = project
            project.ActiveScenario.ActiveRingSet = RingSet
            RingSet.SelectedRing = RingSet.RingEntities(0)
            Application.DoEvents()
        End Sub

        ''' <summary>A command of the ribbon: its application menu, quick access bar or a tab's bars.</summary>
        Public Function Item(Of T As BaseItem)(name As String) As T
            Return ItemOf(Of T)(Main, name)
        End Function

        ''' <summary>A command of the main window's ribbon.</summary>
        Public Shared Function ItemOf(Of T As BaseItem)(main As Form, name As String) As T
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Dim found = MainWindowTests.Find(ribbon.Items, name)
            For Each ribbonTab In ribbon.Items.OfType(Of RibbonTabItem)()
                If found Is Nothing Then found = MainWindowTests.Find(ribbonTab.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), name)
            Next
            Return DirectCast(found, T)
        End Function

        ''' <summary>Clicks a command as the user does; the window it opens is given back (and closed at the end).</summary>
        Public Function Click(Of TForm As Form)(name As String) As TForm
            Item(Of ButtonItem)(name).RaiseClick()
            Application.DoEvents()
            Return Application.OpenForms.OfType(Of TForm)().Single()
        End Function

        ''' <summary>The first control of the type among the form's controls and theirs.</summary>
        Public Shared Function Inner(Of T As Control)(parent As Control) As T
            For Each c As Control In parent.Controls
                If TypeOf c Is T Then Return DirectCast(c, T)
                Dim found = Inner(Of T)(c)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close(Main)
        End Sub

        ''' <summary>Closes the windows the main window opened, then the main window.</summary>
        Public Shared Sub Close(main As Form)
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot main).ToList()
                f.Close()
            Next
            main.Dispose()
        End Sub

    End Class

End Namespace
