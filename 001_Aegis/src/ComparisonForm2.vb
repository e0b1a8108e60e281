' Shows one comparison between a left and a right solid, with a 3D viewport, a project tree of
' result meshes and a property grid of volumes, tonnages and voxel counts. Form_Load centres the
' viewport on the comparison's bounding box and then calls ResetMeshes, which starts DoWork on a
' new thread; DoWork runs the comparison when needed, meshes eleven result grids and posts each
' mesh and its tree node to the UI thread through the captured SynchronizationContext.
' _cancelCompare is shared by both threads: it is set while a load or run is active and goes back
' to Nothing when that run ends, fails or is cancelled. A new ComputeResolution value cancels the
' current run, waits for its thread, removes every mesh and node through DeleteMeshes and starts
' again. Tree actions and the export button copy result meshes into the active project's
' wireframes through AddMeshToProject.
Imports System.Threading
Imports calmeZo.Aegis.UI
Imports UU_CAD
Imports CalteNor.Common
Imports ProjectTree
Imports ProjectTree.NodeClass
Imports UUBase
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Rounding
Imports Aegis.AegisMesh
Imports Aegis.MeshLoadForm

Public Class ComparisonForm2

    ''' <summary>
    ''' Source of every grid, volume and error mesh shown here; ResetMeshes copies _resolution into
    ''' its Resolution before each run starts.
    ''' </summary>
    Private _comparison As Comparison
    ''' <summary>
    ''' Parent node of every result ComparisonMeshNode; DeleteMeshes removes its children, the
    ''' export button walks them, and its Text becomes the group name of meshes copied into the
    ''' project.
    ''' </summary>
    Private _comparisonNode As NodeClass.ComparisonProjectTreeNode
    ''' <summary>
    ''' These four lists, together with _leftmeshes and _rightmeshes, are the mesh lists that
    ''' Form_Load adds to the viewport before the first run, in the order given there.
    ''' </summary>
    Dim _leftMinusRightMeshes As List(Of AegisMesh)
    Dim _rightMinusLeftMeshes As List(Of AegisMesh)
    Dim _intersectionOreMeshes As List(Of AegisMesh)
    Dim _intersectionHostMeshes As List(Of AegisMesh)
    ''' <summary>
    ''' Context of the UI thread; the worker sends every control and tree change through Post to it,
    ''' because controls may only be touched on that thread.
    ''' </summary>
    Private _syncContextForeground As SynchronizationContext
    Private _syncContextBackground As SynchronizationContext
    ''' <summary>
    ''' Mesh made from the comparison's bounding box with a fully transparent colour, so ZoomFit
    ''' frames the whole region while nothing of it is drawn.
    ''' </summary>
    Private _boundingBox As CADMesh
    ''' <summary>
    ''' Becomes True only near the end of Form_Load; until then ResetMeshes returns at once, so an
    ''' early ComputeResolution value is only stored and is used by the first run.
    ''' </summary>
    Private _initialized As Boolean
    Private _leftmeshes As List(Of AegisMesh)
    Private _rightmeshes As List(Of AegisMesh)

    ''' <summary>Views one comparison of the project; it opens only with an analyzer licence (Form_Load).</summary>
    Public Sub New(globalSettings As GlobalSettings, comparison As Comparison)
        ' The base constructor receives the settings; the inherited _global field used below for
        ' the active project is set there, not in this class.
        MyBase.New(globalSettings)
        InitializeComponent()
        _comparison = comparison
        ' Read once here; Form_Load refuses to show the comparison when it is False.
        _analyzerDetected = globalSettings.HasAnalyzerLicense
        ' Read after InitializeComponent, by which point control creation has installed the
        ' Windows Forms context on this thread; every Post made by DoWork and the progress handler
        ' goes to it.
        _syncContextForeground = SynchronizationContext.Current
        ' Both handlers are attached here instead of through Handles, so their order against the
        ' base form's own Load work follows the base constructor.
        AddHandler Load, AddressOf Form_Load
        AddHandler FormClosing, AddressOf ComparisonForm2_FormClosing
    End Sub
    ''' <summary>
    ''' Set by AddProperties after it fills the grid once; later runs skip adding rows, since the
    ''' grid stays bound to the same _comparison object.
    ''' </summary>
    Private _compareComplete As Boolean
    ''' <summary>
    ''' Thread of the latest run; ResetMeshes joins it before deleting meshes, because the worker
    ''' writes the mesh fields below.
    ''' </summary>
    Private _compareThread As Thread
    ''' <summary>
    ''' Non-null while a load or run is active and Nothing otherwise; FormClosing and ResetMeshes
    ''' both use that test to decide whether work must be stopped first.
    ''' </summary>
    Private _cancelCompare As CancellationTokenSource
    ''' <summary>
    ''' Each result has a mesh field, written on the worker thread, and a node field, written on the
    ''' UI thread inside the posted callback; DeleteMeshes clears both.
    ''' </summary>
    Private _left As AegisMesh
    Private _leftComparisonNode As ComparisonMeshNode
    Private _right As AegisMesh
    Private _rightComparisonNode As ComparisonMeshNode
    Private _leftOverRight As AegisMesh
    Private _leftOverRightComparisonNode As ComparisonMeshNode
    Private _rightOverLeft As AegisMesh
    Private _rightOverLeftComparisonNode As ComparisonMeshNode
    Private _intersection As AegisMesh
    Private _intersectionComparisonNode As ComparisonMeshNode
    Private _intersectionOre As AegisMesh
    Private _intersectionOreComparisonNode As ComparisonMeshNode
    Private _intersectionHost As AegisMesh
    Private _intersectionHostComparisonNode As ComparisonMeshNode
    Private _leftOverRightOre As AegisMesh
    Private _leftOverRightOreComparisonNode As ComparisonMeshNode
    Private _rightOverLeftOre As AegisMesh
    Private _rightOverLeftOreComparisonNode As ComparisonMeshNode
    Private _leftOverRightHost As AegisMesh
    Private _leftOverRightHostComparisonNode As ComparisonMeshNode
    Private _rightOverLeftHost As AegisMesh
    Private _rightOverLeftHostComparisonNode As ComparisonMeshNode
    ''' <summary>
    ''' Set when the user closes the form during an active run; from then on ResetMeshes starts
    ''' nothing, and the paths that clear _cancelCompare call Close again.
    ''' </summary>
    Private _takeHost As Boolean
    ''' <summary>
    ''' Starts at 0.0, so any other value set through ComputeResolution counts as a change.
    ''' </summary>
    Dim _resolution As Double
    ''' <summary>
    ''' Project tree node under which _comparisonMeshGroupNode is attached the first time a mesh is
    ''' copied to the project.
    ''' </summary>
    Private _wireframeCollectionNode As WireframeCollectionNode
    Private _analyzerDetected As Boolean
    ''' <summary>
    ''' Group node holding the inactive copies made by AddMeshToProject; the same instance is reused
    ''' for every copy.
    ''' </summary>
    Private _comparisonMeshGroupNode As MeshGroupNode


    ''' <summary>
    ''' Resolution passed to the comparison; a new value restarts meshing, and setting the same
    ''' value again does nothing, so setting 0.5 twice in a row starts only one run.
    ''' </summary>
    Public Property ComputeResolution() As Double
        Set(ByVal value As Double)

            If _resolution <> value Then
                _resolution = value
                ' Keeps the resolution textbox in step when the value is set from code.
                Me.UnitNumericDisplayTextboxResolution.Value = _resolution
                ' Cancels any active run, waits for it and starts a new run with the new
                ' resolution, once the form is initialized.
                ResetMeshes()
            End If

        End Set
        Get
            Return _resolution
        End Get
    End Property

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click

        ' During an active run, FormClosing turns this into a cancel request and the form closes
        ' later.
        Close()
    End Sub

    ''' <summary>
    ''' While work is active the close is refused, the work is cancelled and _takeHost records that
    ''' a close is pending; the cancellation paths in Form_Load and DoWork clear _cancelCompare and
    ''' call Close again, and that second call passes here because the source is then Nothing.
    ''' </summary>
    Private Sub ComparisonForm2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)

        If Not _cancelCompare Is Nothing Then
            _takeHost = True
            _cancelCompare.Cancel()
            ' Without this the form could be disposed while the worker still posts to its
            ' controls.
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Order matters: the bounding box is added first so ZoomFit frames the whole region, then the
    ''' prepared mesh lists, then _initialized is set so that ResetMeshes may start the first run.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Without an analyzer licence the form closes straight from Load and no comparison is run.
        If Not _analyzerDetected Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Cannot_view_the_comparison_without_an, My.Resources.UI_Strings.str_Analyzer_Not_Detected, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        ' Lets the form paint and handle pending messages before the slower setup starts.
        Application.DoEvents()

        'necessary meshes
        Try
            ' A source is created here so that a close arriving during loading goes through the
            ' cancel path of FormClosing instead of closing a half-built form.
            _cancelCompare = New CancellationTokenSource
            _boundingBox = New CADMesh(_comparison.BoundingBox, Color.FromArgb(0, 0, 0, 0))

            Dim ct As CancellationToken
            ct = _cancelCompare.Token
            ' Each of these checks stops loading at that step once FormClosing has cancelled the
            ' source; execution then goes to the OperationCanceledException handler.
            ct.ThrowIfCancellationRequested()

            ' A missing viewport or mesh list raises a plain Exception, which the general handler
            ' below turns into an open form with no run started.
            If CadViewport?.CADMeshes Is Nothing Then Throw New Exception
            'Me will add a bounding box to the toolbox to ensure that the meshes drawn in the window are 
            'centered
            If (Not CadViewport?.CADMeshes Is Nothing) Then CadViewport.CADMeshes.Add(_boundingBox)

            ct = _cancelCompare.Token
            ct.ThrowIfCancellationRequested()

            If CadViewport Is Nothing Then Throw New Exception
            If (Not CadViewport Is Nothing) Then CadViewport.ZoomFit()

            ct = _cancelCompare.Token
            ct.ThrowIfCancellationRequested()

            ' Marquee style because no ratio is known while meshes are being added.
            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
            ProgressBar1.Text = My.Resources.UI_Strings.str_Adding_Meshes
            AlternateEnvironmentProgressVisual(True)

            ct = _cancelCompare.Token
            ct.ThrowIfCancellationRequested()


            ' Every mesh is preceded by a token check, so a close requested during this loop stops
            ' it before the next add.
            For Each meshList In {_leftMinusRightMeshes, _intersectionOreMeshes, _rightMinusLeftMeshes, _intersectionHostMeshes, _leftmeshes, _rightmeshes}
                For Each mesh In meshList

                    ct = _cancelCompare.Token
                    ct.ThrowIfCancellationRequested()


                    CadViewport.CADMeshes.Add(mesh)

                Next
            Next

            ' Lets the viewport draw the added meshes before the run starts.
            Application.DoEvents()

            ' Must be set before ResetMeshes, which returns at once while this is False.
            _initialized = True

            ct = _cancelCompare.Token
            ct.ThrowIfCancellationRequested()

            ' The load-time source is still set here, so ResetMeshes takes its restart branch: it
            ' cancels that source, pumps messages, finds no thread to join and starts the first
            ' run with a new source.
            ResetMeshes()
        Catch ex As OperationCanceledException
            ' Clearing the source lets the next Close pass FormClosing; on the UI thread Invoke
            ' runs the delegate directly.
            _cancelCompare = Nothing
            If _takeHost Then
                Invoke(Sub() Close())
            End If
            Exit Sub
        Catch ex As Exception
            ' No run has been started; the form stays open unless a close was already pending.
            _cancelCompare = Nothing
            If _takeHost Then
                Close()
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Can be raised from the comparison's working thread, so every control change is posted to the
    ''' UI context; a NaN ratio means no measurable progress, an infinite one keeps the last value,
    ''' and otherwise the bar shows percent, for example a ratio of 0.375 gives CInt(37.5), which
    ''' rounds to 38.
    ''' </summary>
    Private Sub _comparison_ComparisonProgress(sender As Object, e As Comparison.ComparisonProgressEventArgs)

        _syncContextForeground.Post(Sub()
                                        AlternateEnvironmentProgressVisual(True)

                                        If Double.IsNaN(e.Ratio) Then
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
                                        Else
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            If Not Double.IsInfinity(e.Ratio) Then
                                                ProgressBar1.Value = CInt(100 * e.Ratio)
                                            End If
                                        End If

                                        ProgressBar1.Text = e.Task
                                    End Sub, Nothing)


    End Sub


    ''' <summary>
    ''' The link names here are the same strings that DoWork passes into the warning message
    ''' formats.
    ''' </summary>
    Private Sub WarningLabel1_LinkClicked(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked
        Dim HRef As String = e.HRef

        Select Case HRef
            Case "OpenWireframeIssuesHelp"
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)

            Case "OpenInvalidMeshesDialog"
                ' Lists the comparison's error meshes in a separate window owned by this form,
                ' without blocking it.
                Dim meshPropertyForm As New MeshPropertiesForm(_global, _comparison.ErrorMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)
                meshPropertyForm.Show(Me)
        End Select
    End Sub


    Private Sub btnCompareHelp_Click(sender As Object, e As EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_COMPARISON_WINDOW)

    End Sub


    ''' <summary>
    ''' The button is enabled only by AddProperties, so exporting is possible once a run has reached
    ''' the meshing stage.
    ''' </summary>
    Private Sub ButtonCopyNodeToDrawingClick(sender As Object, e As System.EventArgs) Handles btn_export_meshes.Click
        OnAddComparisonWireframeToDrawingClick(_comparisonNode)
    End Sub

    ''' <summary>
    ''' The exact type of the first selected node picks the branch; because Is GetType is used,
    ''' subclasses of these node types match no branch.
    ''' </summary>
    Private Sub ProjectTreeControl1_NodeActionInvoked(sender As Object, e As ProjectTreeNodeEventArgs) Handles ProjectTreeControl1.NodeActionInvoked

        Dim nodeType = e.Nodes(0).GetType()

        If nodeType Is GetType(ComparisonMeshNode) Then
            If e.Action = ComparisonMeshNode.ADD_TO_DRAWING_COMMAND Then
                Dim msg As String
                ' Every selected node is cast to ComparisonMeshNode, so this branch expects a
                ' selection made only of mesh nodes.
                For Each meshNode As ComparisonMeshNode In e.Nodes
                    ' A new AegisMesh is built from the node's mesh, and AddMeshToProject changes
                    ' its visibility and group name instead of those of the viewport mesh.
                    Dim mesh = New AegisMesh(meshNode.Mesh)
                    AddMeshToProject(mesh)
                Next
                ' The wording depends on the count: one node uses the singular resource string and
                ' any other count uses the plural one.
                msg = String.Format(My.Resources.UI_Strings.str_added_to_the_Project_wireframes, If(e.Nodes.Count = 1, My.Resources.UI_Strings.str_Mesh1, My.Resources.UI_Strings.str_Meshes))

                MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        ElseIf nodeType Is GetType(ComparisonCollectionTreeNode) Then
            If e.Action = ComparisonCollectionTreeNode.ADD_TO_DRAWING_COMMAND Then
                ' Only the first selected collection node is copied.
                AddComparisonSetToDrawing(e.Nodes(0))
            End If

        ElseIf nodeType Is GetType(ComparisonWindowNode) Then
            If e.Action = ComparisonWindowNode.ADD_TO_DRAWING_COMMAND Then
                ' Only the first selected window node is copied.
                OnAddComparisonWireframeToDrawingClick(e.Nodes(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every result mesh from the viewport and every result node from _comparisonNode, then
    ''' sets each field to Nothing, so a second call does nothing and the next run starts from empty
    ''' fields; ResetMeshes calls it only after the worker has stopped writing them.
    ''' </summary>
    Private Sub DeleteMeshes()

        'probably should be deleted through recycle to keep the code base smalller
        If Not _left Is Nothing Then
            CadViewport.CADMeshes.Remove(_left)
            _left = Nothing
        End If

        If Not _right Is Nothing Then
            CadViewport.CADMeshes.Remove(_right)
            _right = Nothing
        End If

        If Not _leftOverRight Is Nothing Then
            CadViewport.CADMeshes.Remove(_leftOverRight)
            _leftOverRight = Nothing
        End If

        If Not _rightOverLeft Is Nothing Then
            CadViewport.CADMeshes.Remove(_rightOverLeft)
            _rightOverLeft = Nothing
        End If

        If Not _rightOverLeftOre Is Nothing Then
            CadViewport.CADMeshes.Remove(_rightOverLeftOre)
            _rightOverLeftOre = Nothing
        End If

        If Not _leftOverRightOre Is Nothing Then
            CadViewport.CADMeshes.Remove(_leftOverRightOre)
            _leftOverRightOre = Nothing
        End If

        If Not _rightOverLeftHost Is Nothing Then
            CadViewport.CADMeshes.Remove(_rightOverLeftHost)
            _rightOverLeftHost = Nothing
        End If

        If Not _leftOverRightHost Is Nothing Then
            CadViewport.CADMeshes.Remove(_leftOverRightHost)
            _leftOverRightHost = Nothing
        End If

        If Not _intersection Is Nothing Then
            CadViewport.CADMeshes.Remove(_intersection)
            _intersection = Nothing
        End If

        ' The node of each result is removed separately from its mesh, because the worker creates
        ' the mesh first and the UI callback creates the node later, so only one of the pair may
        ' exist.
        If Not _intersectionComparisonNode Is Nothing Then
            _comparisonNode.Remove(_intersectionComparisonNode)
            _intersectionComparisonNode = Nothing
        End If

        If Not _intersectionOre Is Nothing Then
            CadViewport.CADMeshes.Remove(_intersectionOre)
            _intersectionOre = Nothing
        End If

        If Not _intersectionOreComparisonNode Is Nothing Then
            _comparisonNode.Remove(_intersectionOreComparisonNode)
            _intersectionOreComparisonNode = Nothing
        End If

        If Not _intersectionHost Is Nothing Then
            CadViewport.CADMeshes.Remove(_intersectionHost)
            _intersectionHost = Nothing
        End If

        If Not _intersectionHostComparisonNode Is Nothing Then
            _comparisonNode.Remove(_intersectionHostComparisonNode)
            _intersectionHostComparisonNode = Nothing
        End If

        If Not _leftComparisonNode Is Nothing Then
            _comparisonNode.Remove(_leftComparisonNode)
            _leftComparisonNode = Nothing
        End If

        If Not _rightComparisonNode Is Nothing Then
            _comparisonNode.Remove(_rightComparisonNode)
            _rightComparisonNode = Nothing
        End If

        If Not _leftOverRightComparisonNode Is Nothing Then
            _comparisonNode.Remove(_leftOverRightComparisonNode)
            _leftOverRightComparisonNode = Nothing
        End If

        If Not _rightOverLeftComparisonNode Is Nothing Then
            _comparisonNode.Remove(_rightOverLeftComparisonNode)
            _rightOverLeftComparisonNode = Nothing
        End If

        If Not _rightOverLeftOreComparisonNode Is Nothing Then
            _comparisonNode.Remove(_rightOverLeftOreComparisonNode)
            _rightOverLeftOreComparisonNode = Nothing
        End If

        If Not _leftOverRightOreComparisonNode Is Nothing Then
            _comparisonNode.Remove(_leftOverRightOreComparisonNode)
            _leftOverRightOreComparisonNode = Nothing
        End If

        If Not _rightOverLeftHostComparisonNode Is Nothing Then
            _comparisonNode.Remove(_rightOverLeftHostComparisonNode)
            _rightOverLeftHostComparisonNode = Nothing
        End If

        If Not _leftOverRightHostComparisonNode Is Nothing Then
            _comparisonNode.Remove(_leftOverRightHostComparisonNode)
            _leftOverRightHostComparisonNode = Nothing
        End If

    End Sub

    Private Sub ResetMeshes()

        ' Nothing restarts before Form_Load has finished or once a close is pending.
        If Not _initialized OrElse _takeHost Then Exit Sub

        'cancel and delete previous comparison meshes
        If _cancelCompare IsNot Nothing Then
            ' Shows the restart state before the UI thread blocks in Join below.
            AlternateEnvironmentProgressVisual(True)
            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
            ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting

            ' The order is cancel, then pump messages, then Join. DoEvents lets callbacks the
            ' worker already posted run; those of the cancelled run add no meshes or nodes.
            _cancelCompare.Cancel()

            Application.DoEvents()

            ' A close requested meanwhile is finished by the worker, which waits on this thread.
            If _takeHost Then Exit Sub

            ' Blocks the UI thread until DoWork returns; the cancelled token makes the meshing
            ' calls and checks inside DoWork end early.
            If _compareThread IsNot Nothing Then
                _compareThread.Join()
            End If
        End If

        ' Runs only after the old worker has stopped, so no mesh field changes under it.
        DeleteMeshes()

        'restart
        _cancelCompare = New CancellationTokenSource
        ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        AlternateEnvironmentProgressVisual(True)
        ' The comparison receives the resolution before the worker starts, so DoWork and Compare
        ' see the new value.
        _comparison.Resolution = _resolution

        If _takeHost Then Exit Sub

        ' DoWork runs on a plain Thread, which is a foreground thread by default.
        _compareThread = New Thread(AddressOf DoWork)

        If _takeHost Then Exit Sub
        _compareThread.Start()

    End Sub

    ''' <summary>
    ''' Three states: while working the bar is shown and the tree is disabled so no node action runs
    ''' mid-run; when finished with showWarning the warning label takes the bar's place; when
    ''' finished without it the bar shows the complete text at 100 percent.
    ''' </summary>
    Private Sub AlternateEnvironmentProgressVisual(working As Boolean, Optional showWarning As Boolean = False)

        If working Then
            ProgressBar1.Visible = True
            WarningLabel1.Visible = False
            ProjectTreeControl1.Enabled = False
        Else
            ProjectTreeControl1.Enabled = True
            If showWarning Then
                ProgressBar1.Visible = False
                WarningLabel1.Visible = True
            Else
                WarningLabel1.Visible = False
                ProgressBar1.Visible = True
                ProgressBar1.Text = My.Resources.UI_Strings.str_Complete
                ProgressBar1.Value = 100
                ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the property grid once per form; every volume row converts between cubic metres and
    ''' cubic feet, every tonnage row between metric and short tons, each of those rows also takes a
    ''' Rounding, and the voxel-count, name and identical-voids rows get neither.
    ''' </summary>
    Private Sub AddProperties()

        If _compareComplete Then Exit Sub

        ' The grid is bound to the comparison before any row is added.
        PropertyViewer1.BoundItem = _comparison
        PropertyViewer1.GridControl1.SetAutoSelectNewBoundRows(False)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Name1)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Prior_Blast_Voids_Identical)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Match, New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Total_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Ore_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Host_Rock_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Total_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Ore_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Host_Rock_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Total_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Ore_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Blast_Host_Rock_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Total_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Ore_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Blast_Host_Rock_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Volume_Difference, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Tonnage_Difference, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Ore_Volume_Difference, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Host_Rock_Volume_Difference, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Ore_Tonnage_Difference, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Host_Rock_Tonnage_Difference, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Ore_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Host_Rock_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Ore_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Host_Rock_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Ore_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Ore_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Host_Rock_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Host_Rock_Tonnage, New WeightConverter(Weight.unit.MetricTons, Weight.unit.ShortTons), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Volume, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Volume_of_Ore, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Volume_of_Ore, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Volume_of_Host_Rock, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Volume_of_Host_Rock, New VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.CubicMeters, UUBase.Common.Math.Units.Volume.Unit.CubicFeet), New Rounding())
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Ore_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Ore_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Left_Right_Host_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Right_Left_Host_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Ore_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Intersection_Host_Rock_Voxel_Count)
        PropertyViewer1.Properties.Add("", My.Resources.UI_Strings.str_Total_Difference_Voxel_Count)

        ' Setting the flag and enabling export at the end means a later run neither repeats the
        ' rows nor changes the button.
        _compareComplete = True
        btn_export_meshes.Enabled = True

    End Sub

    ''' <summary>
    ''' The mesh given here goes to the active project, made visible and grouped under the
    ''' comparison node's text; a separate inactive copy built from a clone of its geometry, with
    ''' the same colour and Id, is shown in this form's viewport and tree.
    ''' </summary>
    Private Sub AddMeshToProject(mesh As AegisMesh)

        mesh.Visible = True
        mesh.GroupName = _comparisonNode.Text

        _global.ActiveProject.CADMeshes.Add(mesh)

        ' The copy gets its own geometry from Clone, so the viewport entry and the project entry
        ' are separate AegisMesh objects.
        Dim inactiveMesh = New AegisMesh(mesh.Clone(), mesh.Color, mesh.Id, String.Empty, AegisMesh.MeshType.Unspecified)
        Dim inactiveNode = New InactiveComparisonMeshNode(inactiveMesh, _global.ActiveProject)

        ' The group node is attached to the wireframe collection only when it is not already one
        ' of its children, so repeated exports share one group.
        Dim groupFound As Boolean = False
        If _wireframeCollectionNode.Children.Count > 0 Then
            For Each child In _wireframeCollectionNode.Children
                If child Is _comparisonMeshGroupNode Then
                    groupFound = True
                    Exit For
                End If
            Next
        End If

        If Not groupFound Then
            _wireframeCollectionNode.Add(_comparisonMeshGroupNode)
        End If

        _comparisonMeshGroupNode.Add(inactiveNode)
        CadViewport.CADMeshes.Add(inactiveMesh)

    End Sub

    ''' <summary>
    ''' Acts only on a node whose exact type is ComparisonWindowNode; its direct mesh children are
    ''' copied one by one and its collection children through AddComparisonSetToDrawing, and one
    ''' confirmation is shown at the end.
    ''' </summary>
    Private Sub OnAddComparisonWireframeToDrawingClick(node As AbstractProjectTreeNode)

        If node Is Nothing Then Exit Sub

        If node.GetType() Is GetType(ComparisonWindowNode) Then
            Dim windowNode = CType(node, ComparisonWindowNode)

            If windowNode.Children.Count > 0 Then
                For Each child In windowNode.Children
                    If child.GetType() Is GetType(ComparisonMeshNode) OrElse child.GetType() Is GetType(ComparisonCollectionTreeNode) Then
                        Dim nodeType = child.GetType()

                        If nodeType Is GetType(ComparisonMeshNode) Then
                            Dim meshNode = CType(child, ComparisonMeshNode)
                            Dim mesh = New AegisMesh(meshNode.Mesh)
                            AddMeshToProject(mesh)
                        ElseIf nodeType Is GetType(ComparisonCollectionTreeNode) Then
                            ' Silent so that only the single message below is shown for the whole
                            ' window node.
                            AddComparisonSetToDrawing(child, True)
                        End If
                    End If
                Next
            End If

            ' Shown once the loop has finished, whether or not any child was copied.
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Comparison_meshes_added_to_the, My.Resources.UI_Strings.str_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' The node must be a ComparisonCollectionTreeNode, or CType throws an InvalidCastException;
    ''' both callers pass only such nodes, and only direct mesh children are copied, nested
    ''' collections are skipped.
    ''' </summary>
    Private Sub AddComparisonSetToDrawing(node As AbstractProjectTreeNode, Optional silent As Boolean = False)

        Dim collectionNode = CType(node, ComparisonCollectionTreeNode)

        If collectionNode.Children.Count > 0 Then
            For Each child In collectionNode.Children
                If child.GetType() Is GetType(ComparisonMeshNode) Then
                    Dim meshNode = CType(child, ComparisonMeshNode)
                    Dim mesh = New AegisMesh(meshNode.Mesh)
                    AddMeshToProject(mesh)
                End If
            Next
        End If

        ' Callers that copy several sets pass silent so they can show one message themselves.
        If silent Then Exit Sub

        MessageBox.Show(Me, My.Resources.UI_Strings.str_Comparison_meshes_added_to_the, My.Resources.UI_Strings.str_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Ratio of the form's horizontal DPI to 96, the DPI of 100 percent scaling; for example 144
    ''' DPI gives 1.5, and the Graphics object is disposed by the Using block.
    ''' </summary>
    Private Function GetDpiScale() As Single
        Dim scale As Single
        Using g As Graphics = Me.CreateGraphics()
            scale = g.DpiX / 96.0F
        End Using
        Return scale
    End Function

    Private Sub ButtonPrint_Click(sender As Object, e As EventArgs)
        PrintForm()
    End Sub

    Private Sub ButtonCopyClipboard_Click(sender As Object, e As EventArgs) Handles ButtonCopyClipboard.Click
        CopyFormToClipboard()
    End Sub

    Private Sub ButtonSendToPrinter_Click(sender As Object, e As EventArgs) Handles ButtonSendToPrinter.Click
        PrintForm()
    End Sub

    Private Sub PrintForm()
        ' The printable document is built from this form and the project header's CreatedBy value,
        ' then shown in a print preview.
        Aegis.Common.PrintHelper.DisplayPrintPreview(Aegis.Common.PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyFormToClipboard()
        Using bmp = Aegis.Common.ScreenCapture.Capture(Me)
            ' True asks the clipboard to keep the data after the application exits, so the
            ' captured bitmap can be disposed when the Using block ends.
            Clipboard.SetDataObject(bmp, True)
        End Using
    End Sub

    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        ' The splitter's layout is suspended for the whole resize drag and resumed with a forced
        ' layout at its end, so it is laid out once instead of on every step.
        ExpandableSplitter1.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ExpandableSplitter1.ResumeLayout(True)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: it runs the comparison if needed, posts the property rows, then
    ''' meshes the eleven grids one by one, posting each mesh and its node to the UI thread, and
    ''' finally posts the warning state; progress climbs in steps of 9 from 9 to 90, and the
    ''' eleventh mesh sets 100.
    ''' </summary>
    Private Sub DoWork()

        ' This run's source is kept in a local, because callbacks of this run are still queued
        ' when UI code sets _cancelCompare to Nothing; they test cts instead of the field.
        Dim cts = _cancelCompare
        Try
            ' The progress handler is attached only when a compare actually runs, and the Finally
            ' block removes it in every outcome.
            If Not _comparison.UpToDate Then
                AddHandler _comparison.Progress, AddressOf _comparison_ComparisonProgress
                _comparison.Compare(_cancelCompare.Token)
            End If

            _cancelCompare.Token.ThrowIfCancellationRequested()

            ' The grid is filled and the bar reset to 0 before meshing, so totals show while
            ' meshes are still being built.
            _syncContextForeground.Post(Sub()
                                            AddProperties()
                                            PropertyViewer1.Refresh()
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 0
                                        End Sub, Nothing)

            ' If any of the eleven grids is missing, even after an up-to-date check, the
            ' comparison is run again before meshing.
            If _comparison.LeftGrid Is Nothing OrElse _comparison.RightGrid Is Nothing OrElse _comparison.LeftMinusRightGrid Is Nothing OrElse
               _comparison.RightMinusLeftGrid Is Nothing OrElse _comparison.IntersectionGrid Is Nothing OrElse _comparison.IntersectionOreGrid Is Nothing OrElse
               _comparison.IntersectionHostGrid Is Nothing OrElse _comparison.LeftMinusRightOreGrid Is Nothing OrElse _comparison.RightMinusLeftOreGrid Is Nothing OrElse
               _comparison.LeftMinusRightHostGrid Is Nothing OrElse _comparison.RightMinusLeftHostGrid Is Nothing Then
                ' Removing before adding keeps the handler attached once when it was already added
                ' above; when it was not, RemoveHandler does nothing.
                RemoveHandler _comparison.Progress, AddressOf _comparison_ComparisonProgress
                AddHandler _comparison.Progress, AddressOf _comparison_ComparisonProgress
                _comparison.Compare(_cancelCompare.Token)
            End If

            _cancelCompare.Token.ThrowIfCancellationRequested()

            'sets up the AegisMeshes and ComparisonMeshNodes.
            _left = New AegisMesh(_comparison.LeftGrid.MeshAroundSolid(_cancelCompare.Token), Color.DarkBlue, My.Resources.UI_Strings.str_Left, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            ' Callbacks of a cancelled run return here without
                                            ' adding meshes or nodes, which is what the DoEvents
                                            ' step in ResetMeshes relies on.
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_left)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 9
                                            ' Created on the UI thread, since tree nodes belong to
                                            ' the tree control.
                                            _leftComparisonNode = New ComparisonMeshNode(_left, _global.ActiveProject)
                                            _comparisonNode.Add(_leftComparisonNode)
                                        End Sub, Nothing)

            _right = New AegisMesh(_comparison.RightGrid.MeshAroundSolid(_cancelCompare.Token), Color.DarkOrange, My.Resources.UI_Strings.str_Right, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_right)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 18
                                            _rightComparisonNode = New ComparisonMeshNode(_right, _global.ActiveProject)
                                            _comparisonNode.Add(_rightComparisonNode)
                                        End Sub, Nothing)

            _leftOverRight = New AegisMesh(_comparison.LeftMinusRightGrid.MeshAroundSolid(_cancelCompare.Token), Color.Blue, My.Resources.UI_Strings.str_Left_Right, "", AegisMesh.MeshType.Unspecified)
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_leftOverRight)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 27
                                            _leftOverRightComparisonNode = New ComparisonMeshNode(_leftOverRight, _global.ActiveProject)
                                            _comparisonNode.Add(_leftOverRightComparisonNode)
                                        End Sub, Nothing)

            _rightOverLeft = New AegisMesh(_comparison.RightMinusLeftGrid.MeshAroundSolid(_cancelCompare.Token), Color.Orange, My.Resources.UI_Strings.str_Right_Left, "", AegisMesh.MeshType.Unspecified)
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_rightOverLeft)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 36
                                            _rightOverLeftComparisonNode = New ComparisonMeshNode(_rightOverLeft, _global.ActiveProject)
                                            _comparisonNode.Add(_rightOverLeftComparisonNode)
                                        End Sub, Nothing)

            _intersection = New AegisMesh(_comparison.IntersectionGrid.MeshAroundSolid(_cancelCompare.Token), Color.LightGray, My.Resources.UI_Strings.str_Intersection, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_intersection)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 45
                                            _intersectionComparisonNode = New ComparisonMeshNode(_intersection, _global.ActiveProject)
                                            _comparisonNode.Add(_intersectionComparisonNode)
                                        End Sub, Nothing)

            _intersectionOre = New AegisMesh(_comparison.IntersectionOreGrid.MeshAroundSolid(_cancelCompare.Token), Color.Pink, My.Resources.UI_Strings.str_Intersection_Ore, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_intersectionOre)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 54
                                            _intersectionOreComparisonNode = New ComparisonMeshNode(_intersectionOre, _global.ActiveProject)
                                            _comparisonNode.Add(_intersectionOreComparisonNode)
                                        End Sub, Nothing)

            _intersectionHost = New AegisMesh(_comparison.IntersectionHostGrid.MeshAroundSolid(_cancelCompare.Token), Color.LightGreen, My.Resources.UI_Strings.str_Intersection_Host, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_intersectionHost)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 63
                                            _intersectionHostComparisonNode = New ComparisonMeshNode(_intersectionHost, _global.ActiveProject)
                                            _comparisonNode.Add(_intersectionHostComparisonNode)
                                        End Sub, Nothing)

            _leftOverRightOre = New AegisMesh(_comparison.LeftMinusRightOreGrid.MeshAroundSolid(_cancelCompare.Token), Color.Violet, My.Resources.UI_Strings.str_Left_Right_Ore, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_leftOverRightOre)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 72
                                            _leftOverRightOreComparisonNode = New ComparisonMeshNode(_leftOverRightOre, _global.ActiveProject)
                                            _comparisonNode.Add(_leftOverRightOreComparisonNode)
                                        End Sub, Nothing)

            _rightOverLeftOre = New AegisMesh(_comparison.RightMinusLeftOreGrid.MeshAroundSolid(_cancelCompare.Token), Color.Red, My.Resources.UI_Strings.str_Right_Left_Ore, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_rightOverLeftOre)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 81
                                            _rightOverLeftOreComparisonNode = New ComparisonMeshNode(_rightOverLeftOre, _global.ActiveProject)
                                            _comparisonNode.Add(_rightOverLeftOreComparisonNode)
                                        End Sub, Nothing)

            _leftOverRightHost = New AegisMesh(_comparison.LeftMinusRightHostGrid.MeshAroundSolid(_cancelCompare.Token), Color.Cyan, My.Resources.UI_Strings.str_Left_Right_Host, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_leftOverRightHost)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 90
                                            _leftOverRightHostComparisonNode = New ComparisonMeshNode(_leftOverRightHost, _global.ActiveProject)
                                            _comparisonNode.Add(_leftOverRightHostComparisonNode)
                                        End Sub, Nothing)

            _rightOverLeftHost = New AegisMesh(_comparison.RightMinusLeftHostGrid.MeshAroundSolid(_cancelCompare.Token), Color.Yellow, My.Resources.UI_Strings.str_Right_Left_Host, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}
            _cancelCompare.Token.ThrowIfCancellationRequested()
            _syncContextForeground.Post(Sub()
                                            If cts.IsCancellationRequested Then Return
                                            CadViewport.CADMeshes.Add(_rightOverLeftHost)
                                            ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                            ProgressBar1.Value = 100
                                            _rightOverLeftHostComparisonNode = New ComparisonMeshNode(_rightOverLeftHost, _global.ActiveProject)
                                            _comparisonNode.Add(_rightOverLeftHostComparisonNode)
                                        End Sub, Nothing)

            _cancelCompare.Token.ThrowIfCancellationRequested()

            ' This callback checks the source's identity instead of its cancel flag, so it also
            ' does nothing once _cancelCompare has been cleared or replaced. It then picks one of
            ' four results: potential errors with error meshes, potential errors without them,
            ' error meshes without potential errors, or a clean finish.
            _syncContextForeground.Post(Sub()
                                            If _cancelCompare IsNot cts Then Return
                                            If _comparison.PotentialErrors AndAlso _comparison.ErrorMeshes.Count > 0 Then
                                                ' The two link names become the links in the
                                                ' message, which WarningLabel1_LinkClicked maps to
                                                ' the invalid-mesh window and the wireframe help.
                                                WarningLabel1.Message = String.Format(My.Resources.UI_Strings.str_Comparisons_and_volumes_may_be, "OpenInvalidMeshesDialog", "OpenWireframeIssuesHelp")
                                                WarningLabel1.Image = NotificationLabel.ImageType.Warning
                                                AlternateEnvironmentProgressVisual(False, True)
                                            Else

                                                If _comparison.PotentialErrors = True AndAlso _comparison.ErrorMeshes.Count <= 0 Then
                                                    WarningLabel1.Message = String.Format(My.Resources.UI_Strings.str_Previously_calculated_volumes_may_be, "OpenInvalidMeshesDialog", "OpenWireframeIssuesHelp")
                                                    WarningLabel1.Image = NotificationLabel.ImageType.Warning
                                                    AlternateEnvironmentProgressVisual(False, True)

                                                ElseIf _comparison.PotentialErrors = False AndAlso _comparison.ErrorMeshes.Count > 0 Then

                                                    WarningLabel1.Message = String.Format(My.Resources.UI_Strings.str_Comparisons_may_be_inaccurate_due_to, "OpenInvalidMeshesDialog", "OpenWireframeIssuesHelp")
                                                    WarningLabel1.Image = NotificationLabel.ImageType.Warning
                                                    AlternateEnvironmentProgressVisual(False, True)
                                                Else

                                                    AlternateEnvironmentProgressVisual(False)
                                                End If
                                            End If
                                            ' Clearing marks the run finished, so a later close
                                            ' passes FormClosing directly and ResetMeshes skips
                                            ' its cancel branch.
                                            _cancelCompare = Nothing

                                        End Sub, Nothing)

        Catch ex As Comparison.ComparisonException
            ' A comparison failure that follows a cancel is handled as a cancel: nothing is shown,
            ' and a pending close is completed.
            If cts.IsCancellationRequested Then
                _cancelCompare = Nothing
                ' Invoke blocks this worker until Close has run on the UI thread; the UI thread is
                ' free to do that because ResetMeshes does not join once a close is pending.
                If _takeHost Then Invoke(Sub() Close())
                Exit Sub
            End If

            ' Otherwise the failure text is shown as an error in the warning label, and the run is
            ' marked finished there.
            _syncContextForeground.Post(Sub()
                                            WarningLabel1.Message = ex.Message
                                            WarningLabel1.Image = NotificationLabel.ImageType.Errors
                                            AlternateEnvironmentProgressVisual(False, True)
                                            _cancelCompare = Nothing
                                        End Sub, Nothing)

        Catch ex As OperationCanceledException
            ' Cleared on the worker thread so that the Close call below, which runs on the UI
            ' thread through Invoke, passes FormClosing.
            _cancelCompare = Nothing
            If _takeHost Then
                Invoke(Sub() Close())
            End If
        Finally
            ' Runs in every outcome; removing a handler that was never attached does nothing.
            RemoveHandler _comparison.Progress, AddressOf _comparison_ComparisonProgress
        End Try

    End Sub

End Class
