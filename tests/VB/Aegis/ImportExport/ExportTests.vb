Imports System.IO
Imports System.Xml.Linq
Imports UU_IO.DXF
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports AegisProject = Aegis.Project
Imports Newtonsoft.Json.Linq
Imports Tests.Aegis.MainWindow

Namespace Aegis.ImportExport

    ''' <summary>
    ''' A ring set's holes, toes and laser lines exported, and its rings uploaded, from the main window's commands
    ''' with their windows answered as a user does (the holes exporter given the chosen file name), and read back:
    ''' the drill plans as XML (the program has no reader of its own for them), the other files by the readers
    ''' the imports use, the upload from the drilling-data service's replacement.
    ''' </summary>
    Public Class ExportTests

        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        Private Shared Function TempFile(name As String) As String
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Return Path.Combine(folder, name)
        End Function

        ''' <summary>A ring of three holes 10 m long, fanned in the plane y = constant, drilled from a pivot below them.</summary>
        Private Shared Function NewRing(id As String, y As Double) As Ring
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 2
                ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, y, 0), New Point3(i * 3.0, y, 10)}), 0.045))
            Next
            ring.PivotPoints.Add(New Point3(0, y, -1.5))
            Return ring
        End Function

        ''' <summary>A project whose active scenario holds one ring set of two rings, with a drill rig.</summary>
        Private Shared Function NewProjectWithRingSet(ByRef ringSet As Global.Aegis.RingSet) As AegisProject
            Dim project As New AegisProject()
            Dim line As New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", "")
            ringSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, String.Empty, line, New DrillRig("R", "Rig", 1.8, 20, 1.6))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim entities = {New Global.Aegis.RingEntity(ringSet, NewRing("R1", 0)), New Global.Aegis.RingEntity(ringSet, NewRing("R2", 3))}
            Call New Global.Aegis.AddRingsToRingsetCommand(entities, ringSet).Execute()
            Return project
        End Function

        ''' <summary>The export run on the ribbon's project to a file of that name, in a folder of its own that goes at the end.</summary>
        Private Shared Sub ExportingTo(name As String, export As Action(Of RibbonWindow, String))
            Dim file = TempFile(name)
            Try
                Using window As New RibbonWindow()
                    export(window, file)
                End Using
            Finally
                Directory.Delete(Path.GetDirectoryName(file), True)
            End Try
        End Sub

        ''' <summary>The main window's private command (its context-menu actions reach it only under hidden command names).</summary>
        Private Shared Sub Run(window As Global.Aegis.Main, command As String, ParamArray arguments As Object())
            GetType(Global.Aegis.Main).GetMethod(command, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(window, arguments)
        End Sub

        ''' <summary>The save dialog answered as the user does: the file type picked, the file's path typed, Save pressed.</summary>
        Friend Shared Sub Save(dialog As Form, fileType As String, file As String)
            Dim boxes = dialog.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).ToList()
            Dim types = boxes.Single(Function(c) c.Items.Cast(Of Object)().Any(Function(t) t.ToString().Contains(fileType)))
            types.SelectedIndex = types.Items.Cast(Of Object)().ToList().FindIndex(Function(t) t.ToString().Contains(fileType))
            boxes.Single(Function(c) c IsNot types).Text = file
            dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
        End Sub

        <Fact>
        Public Sub RingSetExportedFromTheRibbonToIredesDrillPlansWithItsNavHolesBesideAVoid()
            ExportingTo("x",
                Sub(window, file)
                    Dim folder = Path.GetDirectoryName(file)
                    ' The rings' holes are drilled from a pivot below them, as the program drills them.
                    For Each re In window.RingSet.RingEntities
                        re.Ring.PivotPoints.Add(New Point3(2, re.Ring.Holes(0).Collar.y, -1.5))
                    Next
                    ' The export window: NAV holes included, the output folder typed, the ring set's rings ticked, OK.
                    TestUIThread.Answering(window.Main,
                              Sub(form)
                                  form.Controls.Find("IncludeNAVHolesCheckbox", True).OfType(Of CheckBox)().Single().Checked = True
                                  form.Controls.Find("OutputFolderTextBox", True).Single().Text = folder
                                  CType(form.Controls.Find("RingTreeView", True).Single(), TreeView).Nodes(0).Checked = True
                                  form.Controls.Find("OKButton", True).OfType(Of Button)().Single().PerformClick()
                              End Sub,
                              Sub() window.Item(Of DevComponents.DotNetBar.ButtonItem)("exportRingSetToIREDESButton").RaiseClick())
                    For Each re In window.RingSet.RingEntities
                        Dim read = XDocument.Load(Directory.GetFiles(folder, "*.xml").Single(Function(f) Path.GetFileNameWithoutExtension(f).Contains(re.Id)))
                        Dim holes = read.Descendants().Where(Function(e) e.Name.LocalName = "Hole").ToDictionary(Function(e) e.Elements().First(Function(c) c.Name.LocalName = "Name").Value)
                        Dim pointOf = Function(hole As XElement, tag As String)
                                          Dim pos = hole.Elements().First(Function(c) c.Name.LocalName = tag).Elements().Select(Function(c) Double.Parse(c.Value, Globalization.CultureInfo.InvariantCulture)).ToArray()
                                          Return New Point3(pos(0), pos(1), pos(2))
                                      End Function
                        For Each hole In re.Ring.Holes
                            Assert.True(pointOf(holes(hole.Id), "StartPoint").EffectivelyEquals(hole.Collar, 0.001), hole.Id & " collar")
                            Assert.True(pointOf(holes(hole.Id), "EndPoint").EffectivelyEquals(hole.Toe, 0.001), hole.Id & " toe")
                        Next
                        ' The NAV holes stand about the ring's reference-line point: front and back a metre either side of
                        ' the ring, left and right on the void's walls across it.
                        Dim y = re.Ring.Holes(0).Collar.y
                        Assert.Equal({y - 1, y + 1, -5, 10}, {pointOf(holes("FS"), "StartPoint").y, pointOf(holes("BS"), "StartPoint").y, pointOf(holes("LEFT"), "StartPoint").x, pointOf(holes("RIGHT"), "StartPoint").x})
                        Assert.Equal(re.Ring.Holes.Count + 4, holes.Count)
                    Next
                    Assert.Equal(window.RingSet.RingEntities.Count, Directory.GetFiles(folder, "*_NAV.dxf").Length)
                End Sub)
        End Sub

        <Fact>
        Public Sub RingSetHolesExportedToDxfReadBackAsPolylinesFromCollarToToe()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim file = TempFile("holes.dxf")
            Try
                ' As Main.ExportHoles does with the chosen file name.
                Global.Aegis.ExportHolesBaseClass.GetExporter(ringSet, file, "dxf").Export(True, Color.Red)
                Dim document As New DXFDocument()
                document.Read(file)
                Dim polylines = document.Sections(DXFDocument.ENTITIES).Polylines
                Dim holes = ringSet.GetHoles()
                Assert.Equal(6, holes.Count)
                Assert.Equal(holes.Count, polylines.Count)
                For i As Integer = 0 To holes.Count - 1
                    Assert.Equal(holes(i).Id, polylines(i).Layer)
                    Assert.True(polylines(i).Vertices(0).ToPoint3().EffectivelyEquals(holes(i).Collar, 0.000001), holes(i).Id & " collar")
                    Assert.True(polylines(i).Vertices.Last().ToPoint3().EffectivelyEquals(holes(i).Toe, 0.000001), holes(i).Id & " toe")
                Next
            Finally
                Directory.Delete(Path.GetDirectoryName(file), True)
            End Try
        End Sub

        <Fact>
        Public Sub LaserLinesExportedToSurpacStringsFromTheirWindowOnANewInstallation()
            ' A new installation has no settings folder beside the program yet.
            If Directory.Exists(Global.Aegis.ProjectConstants.DefaultSettingsFolderPath) Then Directory.Delete(Global.Aegis.ProjectConstants.DefaultSettingsFolderPath, True)
            ExportingTo("laser.str",
                Sub(window, file)
                    Dim editable As Boolean
                    ' The laser lines' window: the offsets and the file typed, OK.
                    TestUIThread.Answering(window.Main,
                              Sub(form)
                                  CType(form.Controls.Find("dui_LaserOffsetHorizontal", True).Single(), Global.CalteNor.DoubleUnitInput3).BaseValue = 1.5
                                  CType(form.Controls.Find("dui_LaserOffsetVertical", True).Single(), Global.CalteNor.DoubleUnitInput3).BaseValue = 2
                                  form.Controls.Find("TextBoxXFilename", True).Single().Text = file
                                  ' Dump correction makes the pivot distance editable (the rings stand upright: it moves nothing).
                                  form.Controls.Find("chkbox_UseDumpCorrectionFactor", True).OfType(Of CheckBox)().Single().Checked = True
                                  editable = Not CType(form.Controls.Find("dui_DumpRingPivotDistance", True).Single(), Global.CalteNor.DoubleUnitInput3).IsInputReadOnly
                                  form.Controls.Find("OKButton", True).OfType(Of Button)().Single().PerformClick()
                              End Sub,
                              Sub() Run(window.Main, "ExportLaserLines", window.RingSet))
                    ' Written in the project's units, read back in metres.
                    Dim reader As New Global.UU_IO.Surpac.Readers.StringFileReader(file, If(window.Settings.ActiveProject.Metric, Nothing, New LengthConverter(Length.Unit.metre, Length.Unit.foot)))
                    reader.Read()
                    Assert.True(editable)
                    ' Each ring's line across the drive, moved 1.5 m along the ring's normal and 2 m up.
                    Assert.Equal(window.RingSet.RingEntities.Count, reader.Strings.Count)
                    For i = 0 To reader.Strings.Count - 1
                        Dim y = window.RingSet.RingEntities(i).Ring.Holes(0).Collar.y + 1.5
                        Assert.True(reader.Strings(i).points.All(Function(p) System.Math.Abs(p.y - y) < 0.001 AndAlso System.Math.Abs(p.z - 2) < 0.001), "ring " & i)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub HoleToesExportedToTheDxfFileChosenInTheSaveDialog()
            ExportingTo("toes.dxf",
                Sub(window, file)
                    TestUIThread.Answering(window.Main, Sub(dialog) Save(dialog, "(*.dxf)", file), Sub() Run(window.Main, "ExportHoleToes", window.RingSet))
                    Dim document As New DXFDocument()
                    document.Read(file)
                    ' Written in the project's units.
                    Dim scale = If(window.Settings.ActiveProject.Metric, 1, Length.Convert(1, Length.Unit.metre, Length.Unit.foot))
                    Dim toes = window.RingSet.GetHoles().Select(Function(h) New Point3(h.Toe.x * scale, h.Toe.y * scale, h.Toe.z * scale)).ToList()
                    Dim points = document.Sections(DXFDocument.ENTITIES).Points
                    Assert.Equal(toes.Count, points.Count)
                    For i = 0 To toes.Count - 1
                        Assert.True(New Point3(points(i).X, points(i).Y, points(i).Z).EffectivelyEquals(toes(i), 0.000001), "toe " & i)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub HoleCollarsExportedToCsvInAnImperialProjectAreWrittenInFeet()
            ExportingTo("collars.csv",
                Sub(window, file)
                    window.Settings.ActiveProject.Metric = False
                    TestUIThread.Answering(window.Main, Sub(dialog) Save(dialog, "(*.csv)", file), Sub() Run(window.Main, "ExportHoleCollars", window.RingSet))
                    Dim feet = Length.Convert(1, Length.Unit.metre, Length.Unit.foot)
                    Dim collars = window.RingSet.GetHoleCollars().Select(Function(c) New Point3(c.Item1.x * feet, c.Item1.y * feet, c.Item1.z * feet)).ToList()
                    ' A header, then ring, hole, easting, northing and elevation a row.
                    Dim rows = IO.File.ReadAllLines(file).Skip(1).Select(Function(l) l.Split(","c).Skip(2).Select(AddressOf Double.Parse).ToArray()).ToList()
                    Assert.Equal(collars.Count, rows.Count)
                    For i = 0 To collars.Count - 1
                        Assert.True(New Point3(rows(i)(0), rows(i)(1), rows(i)(2)).EffectivelyEquals(collars(i), 0.000001), "collar " & i)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub StopeDataOfARingSetWithNoDrillRigYetExportedToCsv()
            ExportingTo("stope.csv",
                Sub(window, file)
                    Dim ringSet As New Global.Aegis.RingSet("Stope 0", Global.Aegis.RingSet.SourceType.Generated, String.Empty, window.RingSet.ReferenceLine)
                    window.Settings.ActiveProject.ActiveScenario.RingSets.Add(ringSet)
                    Call New Global.Aegis.AddRingsToRingsetCommand({New Global.Aegis.RingEntity(ringSet, NewRing("R1", 0))}, ringSet).Execute()
                    TestUIThread.Answering(window.Main, Sub(dialog) Save(dialog, "Data File", file), Sub() Run(window.Main, "ExportStopeData", ringSet, ringSet.ID))
                    ' A banner and the headings, then a row a hole, its drill name (column 22) left empty.
                    Dim rows = IO.File.ReadAllLines(file).Skip(2).Select(Function(l) l.Split(";"c)).ToList()
                    Assert.Equal({"H1", "H2", "H3"}, rows.Select(Function(r) r(6)))
                    Assert.All(rows, Sub(r) Assert.Equal("", r(21)))
                End Sub)
        End Sub

        <Fact>
        Public Sub RingsTickedInTheUploadWizardReachTheDrillingDataService()
            ' The service's replacement on a free port of this machine, with its user and one site.
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start()
            Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
            probe.Stop()
            Using service As New LansarenStub.LansarenServiceHost(port, New Dictionary(Of String, String) From {{"driller", "s3cret"}}, "/token"),
                  web As New Net.WebClient()
                Dim token = JObject.Parse(web.UploadString(service.BaseUrl & "/token", "grant_type=password&username=driller&password=s3cret")).Value(Of String)("access_token")
                web.Headers(Net.HttpRequestHeader.Authorization) = "Bearer " & token
                web.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                Dim site = JObject.Parse(web.UploadString(service.BaseUrl & "/sites", "{""name"": ""North""}"))
                WithClientSettings(service.BaseUrl,
                    Sub()
                        Using window As New RibbonWindow()
                            Try
                                ' The wizard from the ring set's context menu: signed in, the site picked, each ring ticked, Upload, Close.
                                TestUIThread.Answering(window.Main,
                                    Sub(wizard)
                                        Dim steps = RibbonWindow.Inner(Of DevComponents.DotNetBar.Wizard)(wizard)
                                        wizard.Controls.Find("UsernameTextbox", True).Single().Text = "driller"
                                        wizard.Controls.Find("PasswordTextbox", True).Single().Text = "s3cret"
                                        wizard.Controls.Find("SignInOutButton", True).OfType(Of Button)().Single().PerformClick()
                                        Dim sites = wizard.Controls.Find("SiteCombobox", True).OfType(Of ComboBox)().Single()
                                        Dim north = Function() sites.Items.OfType(Of DevComponents.DotNetBar.ComboBoxItem)().FirstOrDefault(Function(i) i.Text = "North")
                                        TestUIThread.WaitFor(Function() steps.NextButtonControl.Enabled AndAlso north() IsNot Nothing)
                                        steps.NextButtonControl.PerformClick()
                                        sites.SelectedItem = north()
                                        For Each ring As DevComponents.AdvTree.Node In RibbonWindow.Inner(Of Global.Aegis.SelectableRingsStopesTree)(wizard).Nodes
                                            ring.Cells(1).Checked = True
                                        Next
                                        Assert.True(steps.NextButtonControl.Enabled)
                                        steps.NextButtonControl.PerformClick()
                                        Dim upload = CType(wizard.GetType().GetProperty("_controller", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(wizard), Global.Aegis.Lansaren.Controllers.LansarenUploadController)
                                        TestUIThread.WaitFor(Function() upload.ExportResults.Count = 2)
                                        steps.FinishButtonControl.PerformClick()
                                    End Sub,
                                    Sub() Run(window.Main, "ProjectTreeControl_NodeActionInvoked", Nothing, New Global.ProjectTree.ProjectTreeNodeEventArgs({New Global.Aegis.RingSetNode(window.RingSet, window.Settings.ActiveProject)}, Global.Aegis.RingSetNode.UPLOAD_STOPE_TO_LANSAREN_COMMAND)))
                            Finally
                                ' The wizard's site list goes on refreshing itself (see the README): that work is left unrun.
                                TestUIThread.Abandon()
                            End Try
                        End Using
                    End Sub)
                ' The ring set is a drive of the site, each ring of the drive holding its holes.
                Dim drive = JArray.Parse(web.DownloadString(service.BaseUrl & "/drives")).Single()
                Assert.Equal({"Stope 1", site("id").ToString()}, {drive("name").ToString(), drive("siteId").ToString()})
                Dim rings = JArray.Parse(web.DownloadString(service.BaseUrl & "/rings"))
                Assert.Equal({"R1", "R2"}, rings.Select(Function(r) r("name").ToString()))
                For Each ring In rings
                    Assert.Equal(drive("id").ToString(), ring("driveId").ToString())
                    Assert.Equal({"H1", "H2", "H3"}, ring("holes").Select(Function(h) h("name").ToString()))
                    Assert.All(ring("holes"), Sub(h) Assert.Equal(10, h.Value(Of Double)("targetLength"), 6))
                Next
            End Using
            Global.Lansaren.Api.Services.LansarenService.AuthenticationService.ClearCredentials()
        End Sub

        ''' <summary>
        ''' The drilling-data client's settings (read at each call) pointed at the service while the action runs: they
        ''' are put in the application settings that this test run has read.
        ''' </summary>
        Private Shared Sub WithClientSettings(url As String, action As Action)
            Dim settings = Configuration.ConfigurationManager.AppSettings
            Dim locked = GetType(Specialized.NameObjectCollectionBase).GetProperty("IsReadOnly", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim added As New Dictionary(Of String, String) From {{"ExactareApiUrl", url}, {"ExactareSuffixAccessTokenUrl", "/token"}}
            For Each collection In {"Sites", "Drives", "Rings", "Holes"}
                added("Exactare" & collection & "Uri") = "/" & collection.ToLowerInvariant()
            Next
            locked.SetValue(settings, False)
            Try
                For Each setting In added
                    settings(setting.Key) = setting.Value
                Next
                action()
            Finally
                For Each setting In added
                    settings.Remove(setting.Key)
                Next
                locked.SetValue(settings, True)
            End Try
        End Sub

        <Fact>
        Public Sub ScenarioExportedToIredesWhenItsFirstRingSetHasNoDrillRig()
            ExportingTo("x",
                Sub(window, file)
                    Dim folder = Path.GetDirectoryName(file)
                    Dim scenario = window.Settings.ActiveProject.ActiveScenario
                    ' A ring set with no drill rig yet, ahead of the drilled one: the export leaves it out. (The scenario's
                    ' menu names its commands by hidden strings, so the export is called directly.)
                    scenario.RingSets.Insert(0, New Global.Aegis.RingSet("Stope 0", Global.Aegis.RingSet.SourceType.Generated))
                    For Each re In window.RingSet.RingEntities
                        re.Ring.PivotPoints.Add(New Point3(2, re.Ring.Holes(0).Collar.y, -1.5))
                    Next
                    TestUIThread.Answering(window.Main,
                              Sub(form)
                                  form.Controls.Find("OutputFolderTextBox", True).Single().Text = folder
                                  CType(form.Controls.Find("RingTreeView", True).Single(), TreeView).Nodes(0).Checked = True
                                  form.Controls.Find("OKButton", True).OfType(Of Button)().Single().PerformClick()
                              End Sub,
                              Sub() GetType(Global.Aegis.Main).Assembly.GetType("Actions.IREDESActions").GetMethod("ExportScenarioToIREDESFile").Invoke(Nothing, {scenario, window.Main, window.Settings}))
                    For Each re In window.RingSet.RingEntities
                        Assert.Single(Directory.GetFiles(folder, "*.xml"), Function(f) Path.GetFileNameWithoutExtension(f).Contains(re.Id))
                    Next
                End Sub)
        End Sub

        ''' <summary>
        ''' The IREDES quality report window: a ring ticked after the reference line is picked as the transformation
        ''' origin takes that origin.
        ''' </summary>
        <Fact>
        Public Sub QualityReportRingTickedAfterTheOriginIsPickedTakesIt()
            Dim ring As New Global.IREDES.Core.Ring("R1", New Vector3(0, 1, 0), New Point3(0, 0, 0))
            Dim stope As New Global.IREDES.Core.Stope("Stope 1")
            stope.Rings.Add(ring)
            Using form As New Global.Aegis.UI.IREDESQualityReportOutput(New List(Of Global.IREDES.Core.Stope) From {stope}, Color.White, Color.Gray)
                form.Show()
                form.Controls.Find("ReferenceLineOriginRadioButton", True).OfType(Of RadioButton)().Single().Checked = True
                CType(form.Controls.Find("RingTreeView", True).Single(), TreeView).Nodes(0).Nodes(0).Checked = True
                Assert.True(ring.UseReferenceLineIntersectionAsTransformationOrigin)
            End Using
        End Sub

    End Class

End Namespace
