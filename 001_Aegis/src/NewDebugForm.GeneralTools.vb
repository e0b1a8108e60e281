' Builds this form's debug menu and implements its general debug actions against the CAD viewport.
' Several actions share one pattern: reset the SelectMeshState singleton to pick one mesh, start
' it through the state manager, subscribe a StateEnded callback, and hide the form. The callback
' then shows the form, unsubscribes, and works on the picked mesh. Other actions run at once:
' building a synthetic scalar field and meshing it, opening ore or block-model tools, and toggling
' viewport display options. Most handlers clear the preview panel first, so each run starts with
' empty output.
Imports DevComponents.DotNetBar
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    Private _stateManager As StateManager
    Private _cadViewport As CADViewportControl
    Private _autoDockForms As Boolean
    ''' <summary>
    ''' One flag drives both normals and wireframe display, and each DisplayMeshNormals click flips
    ''' it.
    ''' </summary>
    Private _showNormals As Boolean
    ''' <summary>
    ''' Built in addGeneralDebugButtons, with its Checked state copied from the viewport when the
    ''' menu is built.
    ''' </summary>
    Private _backfaceGrayButtonItem As ButtonItem
    Private _drawSurfaceButtonItem As ButtonItem

    Public Property AutoDockForms As Boolean
        Get
            Return _autoDockForms
        End Get
        Set(value As Boolean)
            ' Setting the same value again does nothing and raises no change notification.
            If value <> _autoDockForms Then
                _autoDockForms = value
                ' Only turning auto-docking off triggers a check of the dockable status, and the
                ' check runs before listeners are notified.
                If Not _autoDockForms Then
                    CheckDockableStatus()
                End If
                Me.OnPropertyChanged(NameOf(AutoDockForms))
            End If
        End Set
    End Property

    ''' <summary>
    ''' addGeneralDebugButtons reads _cadViewport settings, so the viewport must be assigned before
    ''' this runs.
    ''' </summary>
    Private Sub buildDebugMenu()
        addGeneralDebugButtons()
        addThreadSafeVoidGeneralToolsItems()
        addThreadSafeCADToolsItems()
        addThreadSafeCutPlaneToolsItems()
        threadSafeFeatureDebugItems()
        threadSafeAdiabaticdebugItems()
        addBridgeDebugButtons()
        addThreadSafeDrawingToolsItems()
        addNodeDebugButtons()
        addVoidToolsDebugButtons()
        addThreadSafeVoidGeneralCADToolsItems()
    End Sub

    Private Sub addGeneralDebugButtons()
        qug("", quc("", AddressOf deactivateCSharpControlDebug, True))
        qug("", quc("", AddressOf showBoundariesDebug, True))
        qug("", quc("", AddressOf marchingCubesDebug, True))
        qug("", quc("", AddressOf createOreDebug, True))
        qug("", quc("", AddressOf closeBoundariesDebug, True))
        qug("", quc("", AddressOf createBlockModelEntityDebug, True))
        qug("", quc("", AddressOf DisplayMeshNormals, True))
        qug("", quc("", AddressOf DemoIsoSurface, True))
        '
        ' first sub menu
        '
        Dim firstSubMenu As ButtonItem = qud("")
        que(firstSubMenu, "", AddressOf aegisMeshIconDebug, True)
        que(firstSubMenu, "", AddressOf createRCCBlockDebug, True)
        que(firstSubMenu, "", AddressOf wanderVoidDebug, True)
        que(firstSubMenu, "", AddressOf plotIntersectionSetPathVoronoiDebug, True)
        que(firstSubMenu, "", AddressOf plotIntersectionSetPathNoBetaVoronoiDebug, True)
        qug("", firstSubMenu)
        qug("", quc("", AddressOf buildBetaMinusMaterialDebug2, True))
        qug("", quc("", AddressOf voronoiSphereDebug2, True))
        qug("", quc("", AddressOf preserveNMinusOneConnectionsDebug2, True))
        qug("", quc("", AddressOf gibsonsRulesDebug, True))
        qug("", quc("", AddressOf bridgeMapDebug, True))
        qug("", quc("", AddressOf newEqualitiesWindowsUIDebug, True))
        qug("", quc("", AddressOf newGroupBoxesUIDebug, True))
        qug("", quc("", AddressOf newComparisonBoxesUIDebug, False))
        '
        ' second sub menu
        '
        Dim secondSubMenu As ButtonItem = qud("")
        que(secondSubMenu, "", AddressOf equalitiesWindowsUIDebug, True)
        que(secondSubMenu, "", AddressOf dynamicScriptWindowsFormDebug, True)
        qug("", secondSubMenu)
        qug("", quc("", AddressOf typeETaskAndEvaluationWindowsFormDebug, True))
        '
        ' third sub menu
        '
        Dim thirdSubMenu As ButtonItem = qud("")
        que(thirdSubMenu, "", AddressOf sEvaluationWindowsFormDebug, True)
        que(thirdSubMenu, "", AddressOf betaMinusMaterialDebug, True)
        que(thirdSubMenu, "", AddressOf selectMeshDebug, True)
        qug("", thirdSubMenu)
        qug("", quc("", AddressOf getMaxCurvatureDebug, True))
        '
        ' surface sub menu
        '
        Dim surfaceSubMenu As ButtonItem = qud("")
        ' Both surface items share one handler, and each starts with its Checked state copied from
        ' the current viewport flag.
        _backfaceGrayButtonItem = quc("", AddressOf toggleSurfaceDebug, True)
        _backfaceGrayButtonItem.Checked = _cadViewport.ShowBackfaceAsGray
        _drawSurfaceButtonItem = quc("", AddressOf toggleSurfaceDebug, True)
        _drawSurfaceButtonItem.Checked = _cadViewport.DrawSurface
        surfaceSubMenu.SubItems.AddRange(New BaseItem() {_backfaceGrayButtonItem, _drawSurfaceButtonItem})
        qug("", surfaceSubMenu)
        '
        ' last sub menu
        '
        Dim lastSubMenu As ButtonItem = qud("")
        que(lastSubMenu, "", AddressOf flipMeshesInViewDebug2, False)
        que(lastSubMenu, "", AddressOf cleanUpViewDebug, False)
        qug("", lastSubMenu)
        qug("", quc("", AddressOf toggleCLippingPlane, False))
    End Sub

    Private Sub deactivateCSharpControlDebug(sender As Object, e As EventArgs)
        Dim button As ButtonItem = DirectCast(sender, ButtonItem)
        qtz(button)
        panel_preview.Controls.Clear()
        ' The singleton keeps its selection between uses, so it is cleared and limited to one mesh
        ' before each pick starts.
        SelectMeshState.getInstance().SelectionSet.Clear()
        SelectMeshState.getInstance().Message = ""
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1
        _stateManager.BeginState(SelectMeshState.getInstance())
        ' The callback is subscribed only after BeginState has been called, and the callback
        ' removes itself when it runs.
        AddHandler _stateManager.StateEnded, AddressOf disabledStateDebug
        _cadViewport.Enabled = True
        ' The form stays hidden while the user picks in the viewport and reappears when the state
        ' ends.
        Visible = False
    End Sub

    Private Sub disabledStateDebug(obj As UIState)
        Visible = True
        ' Unsubscribing here stops this callback from running again when a later, unrelated state
        ' ends.
        RemoveHandler _stateManager.StateEnded, AddressOf disabledStateDebug
        Dim selectionSet As List(Of AegisMesh) = SelectMeshState.getInstance().SelectionSet
        ' The action runs only when exactly one mesh was picked. An empty or multiple selection
        ' leaves the form shown with no output.
        If selectionSet.Count = 1 AndAlso TypeOf selectionSet(0) Is AegisMesh Then
            Dim m As AegisMesh = selectionSet(0)
            Dim form As New TrianglesAndPointsForm(_global, m)
            qty(form)
        End If
    End Sub

    Private Sub showBoundariesDebug(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, ButtonItem))
        panel_preview.Controls.Clear()
        SelectMeshState.getInstance().SelectionSet.Clear()
        SelectMeshState.getInstance().Message = ""
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1
        _stateManager.BeginState(SelectMeshState.getInstance())
        AddHandler _stateManager.StateEnded, AddressOf showBoundariesStateEnded
        _cadViewport.Enabled = True
        Visible = False
    End Sub

    Private Sub showBoundariesStateEnded(obj As UIState)
        Visible = True
        ' The output control is added before the selection check, so a pick that is not used still
        ' leaves an empty output panel.
        Dim output As New BasicDebugOutputControl()
        panel_preview.Controls.Add(output)
        RemoveHandler _stateManager.StateEnded, AddressOf showBoundariesStateEnded
        Dim selectionSet As List(Of AegisMesh) = SelectMeshState.getInstance().SelectionSet
        If selectionSet.Count = 1 AndAlso TypeOf selectionSet(0) Is AegisMesh Then
            Dim mesh As AegisMesh = selectionSet(0)
            ' Each boundary is a list of points. Lists with two or more points become black
            ' viewport paths. A list of zero or one point counts as degenerate. For example, 5
            ' boundaries where one has a single point give 4 paths and a degenerate count of 1.
            Dim boundaries As List(Of List(Of Point3)) = mesh.getBoundaries()
            Dim degenerateCount As Integer = 0
            output.RichTextBox1.Text = String.Format("", mesh.Id)
            output.RichTextBox1.AppendText(Environment.NewLine)
            output.RichTextBox1.AppendText(String.Format("", boundaries.Count))
            output.RichTextBox1.AppendText(Environment.NewLine)
            For index As Integer = 0 To boundaries.Count - 1
                Dim boundary As List(Of Point3) = boundaries(index)
                output.RichTextBox1.AppendText(String.Format("", index, boundary.Count))
                output.RichTextBox1.AppendText(Environment.NewLine)
                If boundary.Count > 1 Then
                    Dim path As New AegisPath(boundary, Color.Black, String.Format("", index), String.Empty)
                    _cadViewport.CADPaths.Add(path)
                Else
                    degenerateCount += 1
                End If
            Next
            ' This count equals the number of paths just added to the viewport.
            output.RichTextBox1.AppendText(String.Format("", boundaries.Count - degenerateCount))
            If degenerateCount > 0 Then
                output.RichTextBox1.AppendText(String.Format("", degenerateCount))
            End If
        End If
    End Sub

    Private Sub marchingCubesDebug(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, ButtonItem))
        panel_preview.Controls.Clear()
        Dim output As New BasicDebugOutputControl()
        panel_preview.Controls.Add(output)
        ' The generator is reseeded on each run, so the centres and wave counts change between
        ' runs.
        Randomize()
        Dim sizeX As Integer = 32
        Dim sizeY As Integer = 128
        Dim sizeZ As Integer = 64
        Dim spacing As Integer = 2
        ' Flat array of 32*128*64 = 262144 samples, with x varying fastest.
        Dim field(sizeX * sizeY * sizeZ - 1) As Single
        Dim centres As New List(Of Point3)
        ' Adds between 80 and 160 point centres. With spacing 2, x lies in [25.6, 38.4), y in [64,
        ' 192) and z in [32, 96), so the centres cluster inside the grid volume.
        For index As Integer = 1 To CInt(80 + 80 * Rnd())
            Dim centre As New Point3((0.4 + 0.2 * Rnd()) * sizeX * spacing, (0.25 + 0.5 * Rnd()) * sizeY * spacing, (0.25 + 0.5 * Rnd()) * sizeZ * spacing)
            centres.Add(centre)
        Next
        ' The wave counts fall in [2, 6) and set how many half-waves the sideways offsets make
        ' along y.
        Dim waveX As Single = 2 + Rnd() * 4
        Dim waveZ As Single = 2 + Rnd() * 4
        For ix As Integer = 0 To sizeX - 1
            ' The progress text shows 100*ix/31 percent, and DoEvents lets it repaint during the
            ' long loop.
            output.RichTextBox1.Text = String.Format("", (100 * ix / (sizeX - 1)).ToString(""))
            Application.DoEvents()
            For iy As Integer = 0 To sizeY - 1
                For iz As Integer = 0 To sizeZ - 1
                    ' Each sample position is shifted in x and z by up to 2 units as a function of
                    ' iy, which bends the field along y.
                    Dim offsetX As Double = 2 * Math.Sin(waveX * Math.PI * iy / (sizeY - 1))
                    Dim offsetZ As Double = 2 * Math.Sin(waveZ * Math.PI * iy / (sizeY - 1))
                    Dim position As New Point3(ix * spacing + offsetX, iy * spacing, iz * spacing + offsetZ)
                    Dim value As Double = 0
                    For Each centre As Point3 In centres
                        Dim distance As Double = position.distanceTo(centre)
                        ' Only centres closer than 32 units add to the sum. Each adds 1/distance,
                        ' so nearby centres dominate the value.
                        If distance < 16 * spacing Then
                            value += 1 / distance
                        End If
                    Next
                    ' Index is ix + iy*32 + iz*4096. For example, ix=1, iy=2, iz=3 gives 1 + 64 +
                    ' 12288 = 12353.
                    field(ix + iy * sizeX + iz * sizeX * sizeY) = CSng(value)
                Next
            Next
        Next
        output.RichTextBox1.Text &= String.Format("", Environment.NewLine)
        Application.DoEvents()
        Dim cadMesh As CADMesh = _cadViewport.marchingCubes(1, Point3.Origin, sizeX, sizeY, sizeZ, spacing, field, False)
        cadMesh.Color = Color.Red
        ' The mesh is built as Unspecified, and the object initializer then sets its Type to
        ' Contact.
        _cadViewport.CADMeshes.Add(New AegisMesh(cadMesh, "", AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Contact})
        Dim pathNumber As Integer = 1
        ' yPosition takes 40, 56, 72 and 88, and zPosition takes 20 and 40, so eight paths and
        ' eight extruded meshes are made.
        For yPosition As Integer = 40 To sizeY - 40 Step 16
            For zPosition As Integer = 20 To sizeZ - 16 Step 20
                Dim pathName As String = String.Format("", pathNumber.ToString())
                pathNumber += 1
                ' Each straight path spans the full x extent of the grid. Its y and z ends are
                ' jittered by 2*(Rnd()-1), an amount in [-2, 0).
                Dim path As New AegisPath(New Point3() {New Point3(0, yPosition * spacing + 2 * (Rnd() - 1), zPosition * spacing + 2 * (Rnd() - 1)), New Point3(sizeX * spacing, yPosition * spacing + 2 * (Rnd() - 1), zPosition * spacing + 2 * (Rnd() - 1))}, Color.Black, pathName, "")
                _cadViewport.CADPaths.Add(path)
                ' Each path's extrusion is added as a gray mesh of type Void, named after its
                ' path.
                cadMesh = _cadViewport.extrude(path)
                cadMesh.Color = Color.Gray
                _cadViewport.CADMeshes.Add(New AegisMesh(cadMesh, pathName, AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Void})
            Next
        Next
        output.RichTextBox1.Text &= String.Format("", Environment.NewLine)
    End Sub

    Private Sub createOreDebug(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, ButtonItem))
        panel_preview.Controls.Clear()
        Dim ore As New CreateOre(_global, _cadViewport)
        qty(ore)
    End Sub

    Private Sub closeBoundariesDebug(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, ButtonItem))
        panel_preview.Controls.Clear()
        SelectMeshState.getInstance().SelectionSet.Clear()
        SelectMeshState.getInstance().Message = ""
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1
        _stateManager.BeginState(SelectMeshState.getInstance())
        AddHandler _stateManager.StateEnded, AddressOf closeBoundariesStateEnded
        _cadViewport.Enabled = True
        Visible = False
    End Sub

    Private Sub closeBoundariesStateEnded(obj As UIState)
        Visible = True
        Dim output As New BasicDebugOutputControl()
        panel_preview.Controls.Add(output)
        RemoveHandler _stateManager.StateEnded, AddressOf closeBoundariesStateEnded
        Dim selectionSet As List(Of AegisMesh) = SelectMeshState.getInstance().SelectionSet
        If selectionSet.Count = 1 AndAlso TypeOf selectionSet(0) Is AegisMesh Then
            Dim original As AegisMesh = selectionSet(0)
            ' The copy is closed while the original stays unchanged. The copy then replaces the
            ' original in the viewport's mesh list.
            Dim closed As New AegisMesh(original)
            output.RichTextBox1.Text = String.Format("", original.Id)
            output.RichTextBox1.AppendText(Environment.NewLine)
            closed.closeBoundaries()
            _cadViewport.CADMeshes.Remove(original)
            _cadViewport.CADMeshes.Add(closed)
            output.RichTextBox1.AppendText("")
        End If
    End Sub

    Private Sub createBlockModelEntityDebug(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, ButtonItem))
        panel_preview.Controls.Clear()
        ' Replaces any block-model entity already on the active project with a new one built from
        ' the project's current block model.
        _global.ActiveProject.BlockModelEntity = New BlockModelEntity(_global.ActiveProject.BlockModel)
    End Sub

    Public Sub DisplayMeshNormals(sender As Object, e As EventArgs)
        _showNormals = Not _showNormals
        ' Normals and wireframe are switched on and off together from the same flag.
        _cadViewport.ShowNormals(_showNormals)
        _cadViewport.ShowWireframe(_showNormals)
    End Sub

    Public Sub DemoIsoSurface(sender As Object, e As EventArgs)
        ' Passes two fixed points whose y components lie just either side of zero.
        doubleCutDebug(New Point3(6.4, 0.01, 0.0), New Point3(5.4, -0.01, 0.0))
    End Sub

    Private Sub toggleCLippingPlane(sender As Object, e As EventArgs)
        _cadViewport.ToggleClippingPlane()
        ' The viewport is refreshed so the clipping-plane change shows at once.
        _cadViewport.Refresh()
    End Sub

End Class
