' Shows the ring view's remote-drilling display settings on one options page. The constructor
' keeps the settings object, subscribes to its PropertyChanged event and calls Setup. Setup binds
' four editors two-way to the settings' scalar properties. It then fills a grid with the settings'
' DrillingBoundaries list, one row per boundary with four columns. OnDisposeControl removes the
' event subscription that the constructor added.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Layout
Imports DevComponents.Editors
Imports calmeZo.Aegis.UI
Imports calmeZo.Drawing
Imports calmeZo.Licensing.Api
Imports System.Drawing.Drawing2D
Imports CalteNor
Imports UUBase.Common.ObjectStyles


Partial Public Class RingViewRemoteDrillingDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection


    ''' <summary>
    ''' Holds the same settings object for the page's whole life. It is the source of every binding
    ''' and of the grid rows, and it is kept so OnDisposeControl can unsubscribe from the same
    ''' instance.
    ''' </summary>
    Private _PrimingDisplaySettings As RingViewRemoteDrillingDisplaySettings
    ''' <summary>
    ''' The four columns are created once in SetupSuperGrid, and each maps to a property of
    ''' RemoteDrillingBoundaryDisplaySettings through DataPropertyName.
    ''' </summary>
    Private _ColumnShow As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private _ColumnWireframe As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private _ColumnOutlineStyle As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private _ColumnUseMeshColor As DevComponents.DotNetBar.SuperGrid.GridColumn

    ''' <summary>The page of the ring view's remote-drilling overlay: boundaries, markers and their styles.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingViewRemoteDrillingDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Must be assigned before Setup, because Setup reads it for every binding. Setup runs
        ' after InitializeComponent because it uses the designer-created controls.
        _PrimingDisplaySettings = settings
        ' Each subscription is paired with the RemoveHandler in OnDisposeControl, so the settings
        ' object does not keep a reference to this page after disposal.
        AddHandler _PrimingDisplaySettings.PropertyChanged, AddressOf _PrimingDisplaySettings_PropertyChanged
        Setup()
    End Sub

    Private Sub Setup()
        ' Clearing first means a repeated Setup replaces the binding instead of adding a second
        ' binding to Checked, which WinForms rejects with an exception.
        Me.chk_show_boundaries.DataBindings.Clear()
        ' OnPropertyChanged writes to the settings as soon as the checkbox toggles, rather than
        ' when the control validates.
        Me.chk_show_boundaries.DataBindings.Add(
        New Binding(NameOf(CheckBox.Checked), Me._PrimingDisplaySettings, NameOf(Me._PrimingDisplaySettings.ShowBoundaries), True, DataSourceUpdateMode.OnPropertyChanged))

        Me.chk_show_markers.DataBindings.Clear()
        Me.chk_show_markers.DataBindings.Add(
        New Binding(NameOf(CheckBox.Checked), Me._PrimingDisplaySettings, NameOf(Me._PrimingDisplaySettings.ShowMarkers), True, DataSourceUpdateMode.OnPropertyChanged))

        Me.ii_marker_size.DataBindings.Clear()
        ' The integer editor's Value is pushed into MarkerSize on each change in the same way.
        Me.ii_marker_size.DataBindings.Add(
        New Binding(NameOf(IntegerInput.Value), Me._PrimingDisplaySettings, NameOf(Me._PrimingDisplaySettings.MarkerSize), True, DataSourceUpdateMode.OnPropertyChanged))

        Me.ls_marker_style.DataBindings.Clear()
        Me.ls_marker_style.DataBindings.Add(
                New Binding(NameOf(CustomLineStylePickerButton.SelectedLineStyle), Me._PrimingDisplaySettings, NameOf(Me._PrimingDisplaySettings.MarkerLineStyle), True, DataSourceUpdateMode.OnPropertyChanged))

        Me.SetupSuperGrid()
        ' The tree node carries its tab in Tag, which links the page's only node to its only tab.
        Me.node_priming_points.Tag = tab_priming_points

    End Sub

    Public Overrides Function GetRootNode() As Node
        Return Me.node_priming_points
    End Function

#Region "Online help"

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_REMOTE_DRILLING_1
    End Function

    ''' <summary>
    ''' The tab and panel arrays each hold one entry, at the same index.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As SuperTabItem()
        Return {
            Me.tab_priming_points
        }
    End Function
    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()
        Return {
            Me.panel_priming_points
        }
    End Function

#End Region

#Region "Init UI"
    Private Sub SetupSuperGrid()
        grid_boundaries.PrimaryGrid.ShowRowHeaders = False
        grid_boundaries.PrimaryGrid.UseAlternateRowStyle = True
        grid_boundaries.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.RowWithCellHighlight
        grid_boundaries.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        grid_boundaries.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        ' With auto-generation off, only the four columns defined below appear, not every public
        ' property of a boundary.
        grid_boundaries.PrimaryGrid.AutoGenerateColumns = False
        ' This gray text colour applies to read-only cells, so the read-only Wireframe column is
        ' drawn grayed.
        grid_boundaries.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.TextColor = System.Drawing.Color.Gray
        grid_boundaries.PrimaryGrid.ColumnDragBehavior = DevComponents.DotNetBar.SuperGrid.ColumnDragBehavior.None
        grid_boundaries.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding(2, 0, 2, 0)

        grid_boundaries.PrimaryGrid.EnterKeySelectsNextRow = False
        grid_boundaries.PrimaryGrid.ActiveRowIndicatorStyle = CType(2, DevComponents.DotNetBar.SuperGrid.ActiveRowIndicatorStyle)
        grid_boundaries.PrimaryGrid.ColumnHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.Select
        grid_boundaries.PrimaryGrid.ColumnGroupHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.Select

        ' Show and Use Mesh Color both fill with weight 100, so they split the spare width
        ' equally. Outline Style is sized to its content instead.
        Me._ColumnShow = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Show1) With
                        {
                        .DataPropertyName = NameOf(RemoteDrillingBoundaryDisplaySettings.Visible),
                        .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridCheckBoxXEditControl),
                        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
                        .FillWeight = 100
                        }
        ' Shows each boundary's mesh class name for identification only. It is read-only and has
        ' no editor type.
        Me._ColumnWireframe = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Wireframe) With
                        {
                           .DataPropertyName = NameOf(RemoteDrillingBoundaryDisplaySettings.MeshClassName),
                           .ReadOnly = True
                        }
        Me._ColumnOutlineStyle = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Outline_Style) With
                          {
                            .DataPropertyName = NameOf(RemoteDrillingBoundaryDisplaySettings.OutlineStyle),
                            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridSubControlEditControl),
                            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells
                            }

        Me._ColumnUseMeshColor = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Use_Mesh_Color) With
                        {
                           .DataPropertyName = NameOf(RemoteDrillingBoundaryDisplaySettings.UseMeshColor),
                           .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridCheckBoxXEditControl),
                           .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
                           .FillWeight = 100
                        }

        ' The order of these calls sets the on-screen column order.
        grid_boundaries.PrimaryGrid.Columns.Add(Me._ColumnShow)
        grid_boundaries.PrimaryGrid.Columns.Add(Me._ColumnWireframe)
        grid_boundaries.PrimaryGrid.Columns.Add(Me._ColumnOutlineStyle)
        grid_boundaries.PrimaryGrid.Columns.Add(Me._ColumnUseMeshColor)

        ' Assigned last, after the columns exist, so rows bind only through the DataPropertyName
        ' values set above.
        grid_boundaries.PrimaryGrid.DataSource = Me._PrimingDisplaySettings.DrillingBoundaries

    End Sub
#End Region

    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        ' The null check covers a page whose settings were never set.
        If Not Me._PrimingDisplaySettings Is Nothing Then RemoveHandler Me._PrimingDisplaySettings.PropertyChanged, AddressOf _PrimingDisplaySettings_PropertyChanged
    End Sub
    Private Sub _PrimingDisplaySettings_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        Select Case e.PropertyName
            Case NameOf(RemoteDrillingBoundaryDisplaySettings.OutlineStyle)
        End Select
    End Sub
End Class
