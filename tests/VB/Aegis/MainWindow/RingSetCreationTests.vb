Imports DevComponents.DotNetBar
Imports UU_IO.DXF
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace Aegis.MainWindow

    ''' <summary>
    ''' Ring sets made as a new user makes them on a fresh home folder: a new project (in feet, as a new
    ''' project is), a stope and the drive under it imported from a DXF file and classified with the ribbon's
    ''' wireframe tools by a click in the 3-D view, the drive's line imported, then the ring set creation
    ''' window's own controls: the rig picked, values typed, OK pressed.
    ''' </summary>
    Public Class RingSetCreationTests
        Implements IDisposable

        Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public

        Private ReadOnly _folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Private ReadOnly _settings As New Global.Aegis.GlobalSettings()
        Private ReadOnly _main As Global.Aegis.Main

        ''' <summary>The stope (20 m across, 30 m long, 20 m high) and the drive (5 m wide, 4 m high) along its floor.</summary>
        Public Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
            IO.Directory.CreateDirectory(_folder)
            _main = New Global.Aegis.Main(_settings)
            _main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            _main.FlatFileRepository.Load()
            _settings.ActiveRepository = _main.FlatFileRepository
            _main.Show()

            Item("newProjectMainMenuItem").RaiseClick()
            Application.DoEvents()
            Dim project = Application.OpenForms.OfType(Of Global.Aegis.ProjectForm5)().Single()
            Find(Of Control)(project, "ProjectNameTextBox").Text = "Stope test"
            Find(Of Control)(project, "LocationTextbox").Text = _folder
            Find(Of Button)(project, "OkButton").PerformClick()

            ' The wireframe file is chosen in the import window (its file dialog stands aside) and read in feet.
            Dim file = IO.Path.Combine(_folder, "stope.dxf")
            Call New DXFDocument(New LengthConverter(Length.Unit.m, Length.Unit.ft)).Write(file, New List(Of Geometry.Mesh) From {
                Box("Stope", New Point3(-10, 0, 0), New Point3(10, 30, 20)), Box("Drive", New Point3(-2.5, -5, 0), New Point3(2.5, 35, 4))})
            Item("ImportWireframesButton").RaiseClick()
            Application.DoEvents()
            Dim import = Application.OpenForms.OfType(Of Global.Aegis.ImportWireframes)().Single()
            import.GetType().GetMethod("AddFileByFileName", Flags).Invoke(import, {file})
            ' The progress window it opens reads the file at once, posting back to the test's thread (kept as the
            ' window's UI thread).
            WindowsFormsSynchronizationContext.AutoInstall = False
            Try
                TestUIThread.Enter()
                import.GetType().GetMethod("okButton_Click", Flags).Invoke(import, {import, EventArgs.Empty})
            Finally
                WindowsFormsSynchronizationContext.AutoInstall = True
            End Try
            Pump(Function() _settings.ActiveProject.CADMeshes.Count = 2)
            Dim meshes = _settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().ToList()
            Pick(Item("SelectStopeOutlineButton"), meshes(0), meshes(1))
            Pick(Item("SelectVoidsButton"), meshes(1), meshes(0))

            ' The drive's line, a Surpac string in metres, through the polyline import window.
            Dim drive = IO.Path.Combine(_folder, "drive.str")
            IO.File.WriteAllLines(drive, {"drive,01-Jan-20,,", "1,1,0,1,", "1,29,0,1,", "0,0,0,0,"})
            Using form As New Global.Aegis.ImportPolylineForm(_settings)
                form.GetType().GetField("polylineFiles", Flags).SetValue(form, New List(Of String) From {drive})
                form.GetType().GetMethod("okButton_Click", Flags).Invoke(form, {form, EventArgs.Empty})
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RibbonWindow.Close(_main)
            IO.Directory.Delete(_folder, True)
        End Sub

        Private Shared Function Box(name As String, a As Point3, b As Point3) As Geometry.Mesh
            Dim m = Mesh.CreateBox(a, b)
            Return New Geometry.Mesh(name, m.points.Select(Function(p) New Geometry.Point3D(p.x, p.y, p.z)).ToList(),
                                     m.triangleIndices.Select(Function(t) New Geometry.MeshFace(New List(Of Integer) From {t.P1, t.P2, t.P3})).ToList())
        End Function

        Private Function Item(name As String) As ButtonItem
            Return RibbonWindow.ItemOf(Of ButtonItem)(_main, name)
        End Function

        Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
            Return DirectCast(parent.Controls.Find(name, True).Single(), T)
        End Function

        ''' <summary>
        ''' Runs the window's messages and what its background work posts back, idling as the program's
        ''' message loop does, until the condition holds. The ring generation's report formats hidden texts,
        ''' which give nothing back, so it stops there (after the generated set is in place).
        ''' </summary>
        Private Shared Sub Pump(until As Func(Of Boolean))
            Dim watch = Stopwatch.StartNew()
            Do
                Try
                    If TestUIThread.WaitFor(Function()
                                                Application.RaiseIdle(EventArgs.Empty)
                                                Return until()
                                            End Function) Then Return
                Catch ex As ArgumentNullException When ex.StackTrace.Contains("ShowGenerationSummary")
                End Try
            Loop While watch.Elapsed.TotalSeconds < 60
            Assert.True(until())
        End Sub

        ''' <summary>The user begins the ribbon's wireframe tool, clicks the wireframe in the 3-D view clear of the other one, and ends the tool.</summary>
        Private Sub Pick(tool As ButtonItem, mesh As Global.Aegis.AegisMesh, other As Global.Aegis.AegisMesh)
            tool.RaiseClick()
            Dim scene = RibbonWindow.Inner(Of devDept.Eyeshot.Design)(_main)
            Dim target = ScreenBox(scene, mesh), avoid = ScreenBox(scene, other)
            ' The view picks the smallest wireframe under the cursor: the middle unless a point clear of the other lies inside.
            Dim at As New PointF(target.Left + target.Width / 2, target.Top + target.Height / 2)
            For i = 1 To 19
                Dim p As New PointF(target.Left + target.Width * i / 20, target.Bottom - 2)
                If Not avoid.Contains(p) Then at = p
            Next
            GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(scene, {New MouseEventArgs(MouseButtons.Left, 1, CInt(at.X), CInt(scene.ClientSize.Height - at.Y), 0)})
            tool.RaiseClick()
        End Sub

        Private Shared Function ScreenBox(scene As devDept.Eyeshot.Workspace, mesh As Global.Aegis.AegisMesh) As RectangleF
            Dim b = mesh.BoundingBox
            Dim corners = From x In {b.Item1.X, b.Item2.X} From y In {b.Item1.Y, b.Item2.Y} From z In {b.Item1.Z, b.Item2.Z}
                          Select scene.WorldToScreen(New devDept.Geometry.Point3D(x, y, z))
            Return RectangleF.FromLTRB(CSng(corners.Min(Function(c) c.X)), CSng(corners.Min(Function(c) c.Y)), CSng(corners.Max(Function(c) c.X)), CSng(corners.Max(Function(c) c.Y)))
        End Function

        ''' <summary>The user clicks into the input, types the text and leaves it.</summary>
        Friend Shared Sub TypeInto(input As Control, text As String)
            Dim box = If(TypeOf input Is TextBoxBase, input, RibbonWindow.Inner(Of TextBoxBase)(input))
            GetType(Control).GetMethod("OnGotFocus", Flags).Invoke(box, {EventArgs.Empty})
            box.Text = text
            For Each c In {box, input}.Distinct()
                GetType(Control).GetMethod("OnValidating", Flags).Invoke(c, {New System.ComponentModel.CancelEventArgs()})
                GetType(Control).GetMethod("OnValidated", Flags).Invoke(c, {EventArgs.Empty})
            Next
        End Sub

        ''' <summary>
        ''' Opens the creation window from the ribbon (or with the command given), picks the drive's line and the
        ''' database's first rig, lets the test set the window's values, and waits for the rings it generates; then,
        ''' if given, types the values of typedOnceShown over the layout shown and waits for the rings again.
        ''' </summary>
        Private Function Generate(command As String, setUp As Action(Of Form), Optional typedOnceShown As Action(Of Form) = Nothing) As Global.Aegis.CreateRingSet5
            ' The window keeps the test's thread as its UI thread: the generation posts its rings back to it.
            WindowsFormsSynchronizationContext.AutoInstall = False
            Try
                TestUIThread.Enter()
                Item(command).RaiseClick()
                Dim window = Application.OpenForms.OfType(Of Global.Aegis.CreateRingSet5)().Single()
                Dim lines = Find(Of DevComponents.DotNetBar.Controls.ComboBoxEx)(window, "referenceLineCombobox")
                If lines.SelectedIndex < 0 Then lines.SelectedIndex = 0
                Dim rigs = Find(Of Global.CalteNor.DrillRigComboBox)(window, "DrillRigCombobox")
                rigs.SelectedIndex = rigs.Drills.FindIndex(Function(d) d IsNot Nothing)
                For Each typed In {setUp, typedOnceShown}.Where(Function(t) t IsNot Nothing)
                    typed(window)
                    Dim steady = Stopwatch.StartNew()
                    Pump(Function()
                             Dim active = _settings.ActiveProject.ActiveScenario.ActiveRingSet
                             If active Is Nothing OrElse active.RingEntities.Count = 0 OrElse window.Text.Contains("%") Then steady.Restart()
                             Return steady.Elapsed.TotalSeconds > 1
                         End Function)
                Next
                Return window
            Finally
                WindowsFormsSynchronizationContext.AutoInstall = True
            End Try
        End Function

        ''' <summary>The set of as many rings as the limit typed, named Stope A in the window, made by OK; the active set.</summary>
        Private Function LimitedRingSet(limit As String) As Global.Aegis.RingSet
            Dim window = Generate("createRingSetButton", Sub(w)
                                                             Dim placement = Tab(w, 1)
                                                             Find(Of DevComponents.DotNetBar.Controls.CheckBoxX)(placement, "ringLimitCheckBox").Checked = True
                                                             TypeInto(Find(Of Control)(placement, "ringLimitDoubleUnitInput"), limit)
                                                             Find(Of Control)(w, "ringSetNameTextbox").Text = "Stope A"
                                                         End Sub)
            Find(Of Button)(window, "okButton").PerformClick()
            Return _settings.ActiveProject.ActiveScenario.ActiveRingSet
        End Function

        ''' <summary>A tab of the window (1 ring placement, 2 holes), shown as the user clicks it; its panel.</summary>
        Private Shared Function Tab(window As Form, index As Integer) As Control
            Dim tabs = Find(Of SuperTabControl)(window, "mainTabControl")
            tabs.SelectedTabIndex = index
            Application.DoEvents()
            Return DirectCast(tabs.Tabs(index), SuperTabItem).AttachedControl
        End Function

        Private Shared Function OnStopeOutline(p As Point3) As Boolean
            Return {System.Math.Abs(p.X) - 10, p.Z - 20}.Any(Function(d) System.Math.Abs(d) < 0.000001)
        End Function

        <Fact>
        Public Sub RingSetIsMadeAlongTheDriveAtTheBurdenTypedWithHolesToTheStopesOutline()
            Dim window = Generate("createRingSetButton", Sub(w)
                                                             TypeInto(Find(Of Control)(Tab(w, 1), "burdenUnitNumericDisplayTextbox"), "10")
                                                             Find(Of Control)(w, "ringSetNameTextbox").Text = "Stope A"
                                                         End Sub)
            Find(Of Button)(window, "okButton").PerformClick()
            Dim ringSet = _settings.ActiveProject.ActiveScenario.RingSets.Single()
            Assert.Same(ringSet, _settings.ActiveProject.ActiveScenario.ActiveRingSet)
            Assert.Equal("Stope A", ringSet.ID)
            ' 10 ft between rings along the 28 m drive line: ten rings, named in turn.
            Assert.Equal(Enumerable.Range(1, 10).Select(Function(i) i.ToString()), ringSet.RingEntities.Select(Function(r) r.Id))
            Dim along = ringSet.RingEntities.Select(Function(r) r.ReferencePoint.Y).ToList()
            Assert.Equal(1.0, along(0), 6)
            Assert.All(Enumerable.Range(1, 9), Sub(i) Assert.Equal(3.048, along(i) - along(i - 1), 6))
            Assert.All(ringSet.RingEntities, Sub(r)
                                                 Assert.NotEmpty(r.Ring.Holes)
                                                 Assert.All(r.Ring.Holes, Sub(h) Assert.True(OnStopeOutline(h.Polyline.LastPoint), h.Polyline.LastPoint.ToString()))
                                             End Sub)
        End Sub

        <Fact>
        Public Sub RingLimitAndFanAnglesTypedInTheWindowShapeTheRings()
            Generate("createRingSetButton", Sub(w)
                                                Dim placement = Tab(w, 1)
                                                Find(Of DevComponents.DotNetBar.Controls.CheckBoxX)(placement, "ringLimitCheckBox").Checked = True
                                                TypeInto(Find(Of Control)(placement, "ringLimitDoubleUnitInput"), "4")
                                                Dim fan = Tab(w, 2)
                                                TypeInto(Find(Of Control)(fan, "minAngleDoubleUnitInput3Textbox"), "-30")
                                                TypeInto(Find(Of Control)(fan, "maxAngleDoubleUnitInput3Textbox"), "30")
                                            End Sub)
            Dim ringSet = _settings.ActiveProject.ActiveScenario.ActiveRingSet
            Assert.Equal(4, ringSet.RingEntities.Count)
            ' The fan sweeps 30 degrees either side of straight up.
            Dim holes = ringSet.RingEntities.SelectMany(Function(r) r.Ring.Holes).ToList()
            Assert.NotEmpty(holes)
            Assert.All(holes, Sub(h) Assert.InRange((h.Polyline.LastPoint - h.Polyline.FirstPoint).norm().dotProduct(Vector3.Up), System.Math.Cos(System.Math.PI / 6) - 0.000001, 1))
        End Sub

        <Fact>
        Public Sub AppendedRingsContinueTheActiveRingSetAlongItsLineAtTheBurdenTyped()
            Dim ringSet = LimitedRingSet("2")
            ' The window opens on the set's line and the last layout (two rings), generating them; once they show, 8 ft
            ' between rings and a limit of three are typed.
            Dim window = Generate("appendRingsMenuItem", Sub(w) Return,
                                  Sub(w)
                                      Dim placement = Tab(w, 1)
                                      TypeInto(Find(Of Control)(placement, "burdenUnitNumericDisplayTextbox"), "8")
                                      TypeInto(Find(Of Control)(placement, "ringLimitDoubleUnitInput"), "3")
                                  End Sub)
            Find(Of Button)(window, "okButton").PerformClick()
            Assert.Same(ringSet, _settings.ActiveProject.ActiveScenario.RingSets.Single())
            Assert.Equal(Enumerable.Range(1, 5).Select(Function(i) i.ToString()), ringSet.RingEntities.Select(Function(r) r.Id))
            Dim along = ringSet.RingEntities.Select(Function(r) r.ReferencePoint.Y).ToList()
            Assert.All(Enumerable.Range(2, 3), Sub(i) Assert.Equal(2.4384, along(i) - along(i - 1), 6))
        End Sub

        <Fact>
        Public Sub RightClickInTheRingViewOpensTheRingsMenuWhoseAddHoleAddsANamedHole()
            LimitedRingSet("2")
            Item("DisplayRingSectionViewButton").RaiseClick()
            Dim view = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(_main)
            Dim ring = _settings.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
            Dim holes = ring.Ring.Holes.Count
            ' Clear of the holes, the ring's own menu opens.
            GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, 20, view.Height - 20, 0)})
            Dim menu = DirectCast(view.GetType().GetProperty("ContextMenuBar1", Flags).GetValue(view), ContextMenuBar).Items.OfType(Of Global.Aegis.HoleLayoutContextMenu)().Single()
            DirectCast(menu.SubItems.Cast(Of BaseItem)().Single(Function(i) i.Text = "Add Hole"), ButtonItem).RaiseClick()
            Assert.Equal(holes + 1, ring.Ring.Holes.Count)
            Assert.Contains(ring.Ring.Holes, Function(h) h.Id = (holes + 1).ToString())
        End Sub

    End Class

End Namespace
