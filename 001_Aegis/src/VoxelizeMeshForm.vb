' Runs a dialog that voxelizes one project mesh and previews the result beside the original. The
' controller holds every option through two-way bindings, does the work, and reports back through
' finished, failed and progress events. The single start/stop button swaps its Click handler
' between starting and cancelling as the busy state changes. OK commits the result to the active
' project and removes the source mesh unless it is kept. Two display settings are saved to the
' global string map.
Imports DevComponents.DotNetBar.SuperGrid.GridPanel
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UU_CAD
Imports UUBase.Common.Math
Imports calmeZo.Utilities.Helpers

Public Class VoxelizeMeshForm
    Private _voxelizer As VoxelizeMeshController
    ''' <summary>
    ''' Keys into _global.StringMap, built from the form name, for example
    ''' "VoxelizeMeshForm.ShowBackfacesGrey".
    ''' </summary>
    Private _configKey1 As String
    Private _configKey2 As String

    ''' <summary>Voxelizes the mesh; OK adds the result to the project (and removes the mesh unless it is kept).</summary>
    Public Sub New(globalSettings As GlobalSettings, mesh As AegisMesh)
        MyBase.New(globalSettings)
        InitializeComponent()
        _configKey1 = NameOf(VoxelizeMeshForm) & ".ShowBackfacesGrey"
        _configKey2 = NameOf(VoxelizeMeshForm) & ".ShowEdges"
        _voxelizer = New VoxelizeMeshController(_global.ActiveProject, mesh)
        AddHandler _voxelizer.VoxelizationFinished, AddressOf onVoxFinished
        AddHandler _voxelizer.VoxelizationFailed, AddressOf onVoxFailed
        AddHandler _voxelizer.ProgressUpdated, AddressOf vox_progressUpdated
        ' The controller must exist before SettingsLoad and the bindings, since both use its
        ' properties. Settings are loaded before binding so the checkboxes start with the stored
        ' values. The viewports are bound after that, so they follow those checkboxes.
        SettingsLoad()
        defineUnitInputs()
        FormUI_DataBindings()
        setupMeshCanvasProperties(cvp_original)
        setupMeshCanvasProperties(cvp_preview)
        populateMeshSummaryGrid(grid_original, mesh)
        ' A Nothing mesh fills the preview grid with "-" until a result arrives.
        populateMeshSummaryGrid(grid_preview, Nothing)
        ' No Handles clause wires the start/stop button, so this call attaches OnStartClick;
        ' without it the button would do nothing.
        busyUI(False)
        btn_ok.Enabled = False
    End Sub

#Region "Private methods and functions"

    Private Sub populateMeshSummaryGrid(grid As CalteNor.AwesomeSupergrid, mesh As UU_CAD.CADMesh)
        ' Each of the three values falls back to "-" when no mesh is given.
        Dim points = If(mesh Is Nothing, "-", mesh.points.Count.ToString())
        Dim tris = If(mesh Is Nothing, "-", mesh.triangleIndices.Count.ToString())
        Dim vol = If(mesh Is Nothing, "-", mesh.Volume.ToString())


        With grid.PrimaryGrid
            .ReadOnly = True
            ' Clearing columns and rows first lets onVoxFinished refill the same grid after every
            ' run without duplicating rows.
            .Columns.Clear()
            .Rows.Clear()
            .ShowRowHeaders = False
            .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Property) With {.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill})
            .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Value) With {.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.ColumnHeader})
            .Rows.Add(New DevComponents.DotNetBar.SuperGrid.GridRow({My.Resources.UI_Strings.str_Vertices, points}))
            .Rows.Add(New DevComponents.DotNetBar.SuperGrid.GridRow({My.Resources.UI_Strings.str_Triangles, tris}))
            .Rows.Add(New DevComponents.DotNetBar.SuperGrid.GridRow({My.Resources.UI_Strings.str_Volume, vol}))
        End With
    End Sub

    Private Sub defineUnitInputs()
        ' The edge is shown in metres, or in feet in an imperial project.
        ControlExtensions.Initialize(dui_voxel_edge_length, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 3) '' DANGER Cannot be larger than 3!!!!
        ' This is the lowest edge length the input accepts, in base units. Relaxation iterations
        ' are limited to 0 through 20.
        dui_voxel_edge_length.MinBaseValue = 0.001
        ii_relax_iterations.MinValue = 0
        ii_relax_iterations.MaxValue = 20
    End Sub

    Private Sub FormUI_DataBindings()
        dui_voxel_edge_length.DataBindings.Clear()
        ' OnPropertyChanged pushes each edit straight into the controller, so a run started by
        ' Start uses the values currently shown.
        dui_voxel_edge_length.DataBindings.Add(New Binding("BaseValue", _voxelizer, "VoxelEdgeLength", False, DataSourceUpdateMode.OnPropertyChanged))

        ii_relax_iterations.DataBindings.Clear()
        ii_relax_iterations.DataBindings.Add(New Binding("Value", _voxelizer, "NumRelaxationIterations", False, DataSourceUpdateMode.OnPropertyChanged))

        cb_subtract_voids.DataBindings.Clear()
        cb_subtract_voids.DataBindings.Add(New Binding("Checked", _voxelizer, "UseVoids", False, DataSourceUpdateMode.OnPropertyChanged))

        cb_keep_original.DataBindings.Clear()
        cb_keep_original.DataBindings.Add(New Binding("Checked", _voxelizer, "KeepOriginal", False, DataSourceUpdateMode.OnPropertyChanged))

        bi_backfaces_grey.DataBindings.Clear()
        bi_backfaces_grey.DataBindings.Add(New Binding("Checked", _voxelizer, "ShowBackfacesGrey", False, DataSourceUpdateMode.OnPropertyChanged))


        bi_show_triangles.DataBindings.Clear()
        bi_show_triangles.DataBindings.Add(New Binding("Checked", _voxelizer, "Wireframe", False, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub showOriginalMesh()
        cvp_original.CADMeshes.Add(New AegisMesh(_voxelizer.SelectedMesh))
        cvp_original.ZoomFit()
    End Sub


#End Region

#Region "Event handlers"

    Private Sub SettingsSave()
        ' Invariant culture writes "True" or "False" whatever the locale, so SettingsLoad can read
        ' them back.
        _global.StringMap(_configKey1) = _voxelizer.ShowBackfacesGrey.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(_configKey2) = _voxelizer.ShowEdges.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub


    Private Sub busyUI(b As Boolean)
        ' The button is enabled in both states because OnCancelClick disables it while a cancel is
        ' pending.
        btn_start_stop.Enabled = True
        pbi_vox_progress.Visible = b

        If b = True Then
            Me.Cursor = Cursors.WaitCursor
            btn_start_stop.Text = My.Resources.UI_Strings.str_Stop
            ' Removing before adding keeps a single handler attached after each switch. On the
            ' first call from the constructor, the removal of an unattached handler simply does
            ' nothing.
            RemoveHandler btn_start_stop.Click, AddressOf OnStartClick
            AddHandler btn_start_stop.Click, AddressOf OnCancelClick

            btn_ok.Enabled = False
        Else
            Me.Cursor = Cursors.Default
            btn_start_stop.Text = My.Resources.UI_Strings.str_Start3
            RemoveHandler btn_start_stop.Click, AddressOf OnCancelClick
            AddHandler btn_start_stop.Click, AddressOf OnStartClick
            ' The progress bar is reset so the next run starts from zero with no stale message.
            pbi_vox_progress.Value = 0
            pbi_vox_progress.Text = String.Empty

        End If

    End Sub

    Private Sub SettingsLoad()
        ' When the keys are absent, the defaults are grey backfaces on and edges off.
        _voxelizer.ShowBackfacesGrey = DictionaryHelpers.RetrieveValueFromDictionary(Of Boolean)(_global.StringMap, _configKey1, True)
        _voxelizer.ShowEdges = DictionaryHelpers.RetrieveValueFromDictionary(Of Boolean)(_global.StringMap, _configKey2, False)
    End Sub


    Private Sub OnStartClick(sender As Object, e As EventArgs)
        Me.busyUI(True)
        _voxelizer.VoxelizeMeshUsingBooleanGrid()
    End Sub

    Private Sub OnCancelClick(sender As Object, e As EventArgs)
        ' The button stays disabled until the finished or failed event calls busyUI(False), which
        ' re-enables it.
        btn_start_stop.Text = My.Resources.UI_Strings.str_Canceling
        btn_start_stop.Enabled = False

        pbi_vox_progress.Visible = False
        _voxelizer.CancelVoxelization()

    End Sub

    Private Sub OnOkClick(sender As Object, e As EventArgs) Handles btn_ok.Click
        SettingsSave()
        ' KeepOriginal comes from the cb_keep_original binding. The source mesh is removed before
        ' the result is added.
        If _voxelizer.KeepOriginal = False Then
            _global.ActiveProject.CADMeshes.Remove(_voxelizer.SelectedMesh)
        End If
        If _voxelizer.ResultMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Add(_voxelizer.ResultMesh)

        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub OnCancel(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The original mesh is placed in its viewport once the form loads, then zoomed to fit.
    ''' </summary>
    Private Sub OnLoad() Handles Me.Load
        showOriginalMesh()
    End Sub

    Private Sub setupMeshCanvasProperties(cvp As CADViewportControl)
        With cvp
            ' Both viewports follow the toolbar checkboxes, which are themselves bound to the
            ' controller, so one toggle updates both views.
            .DataBindings.Add(New Binding("Wireframe", bi_show_triangles, "Checked", False, DataSourceUpdateMode.OnPropertyChanged))
            .DataBindings.Add(New Binding("ShowBackfaceAsGray", bi_backfaces_grey, "Checked", False, DataSourceUpdateMode.OnPropertyChanged))
        End With
    End Sub

    ''' <summary>
    ''' This runs on Closed, so any running voxelization is cancelled however the dialog closes,
    ''' whether by OK, Cancel or the window frame.
    ''' </summary>
    Private Sub VoxelizeMeshForm_FormClosing() Handles Me.Closed
        If Not DesignMode Then
            _voxelizer.CancelVoxelization()
        End If

    End Sub

    Private Sub onVoxFinished(sender As Object, e As EventArgs)
        busyUI(False)

        ' The preview is cleared first so it shows only the latest run. A Nothing result leaves it
        ' empty, and the grid then shows "-".
        cvp_preview.CADMeshes.Clear()
        If _voxelizer.ResultMesh IsNot Nothing Then
            cvp_preview.CADMeshes.Add(New AegisMesh(_voxelizer.ResultMesh))
        End If
        cvp_preview.ZoomFit()
        populateMeshSummaryGrid(grid_preview, _voxelizer.ResultMesh)

        ' OK is enabled only when a result mesh exists.
        btn_ok.Enabled = If(_voxelizer.ResultMesh IsNot Nothing, True, False)
    End Sub

    Private Sub onVoxFailed(sender As Object, e As EventArgs)
        busyUI(False)
        ' After a failure, OK stays tied to whether the controller still holds a result mesh.
        btn_ok.Enabled = If(_voxelizer.ResultMesh IsNot Nothing, True, False)
    End Sub
    Private Sub vox_progressUpdated(sender As Object, e As VoxelizeMeshController.ProgressUpdatedEventArgs)
        pbi_vox_progress.Text = e.Message
        ' The percentage is clamped to the bar's 0 to 100 range, so 105 shows as 100 and -3 as 0.
        pbi_vox_progress.Value = Ranges.Clamp(0, 100, e.Percentage)

    End Sub

#End Region

End Class
