Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports calmeZo.UI.Controls
Imports C = calmeZo.GlobalResources

Namespace Controls.XtraGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WireframeConditionalStyleGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(WireframeConditionalStyleGrid))
        GridControl1 = New DevExpress.XtraGrid.GridControl()
        GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        ColumnRank = New DevExpress.XtraGrid.Columns.GridColumn()
        ColumnCriteria = New DevExpress.XtraGrid.Columns.GridColumn()
        BarManager1 = New BarManager(components)
        Bar1 = New Bar()
        btn_plus = New BarButtonItem()
        btn_minus = New BarButtonItem()
        btn_up = New BarButtonItem()
        btn_down = New BarButtonItem()
        Bar3 = New Bar()
        BarAndDockingController1 = New BarAndDockingController(components)
        barDockControlTop = New BarDockControl()
        barDockControlBottom = New BarDockControl()
        barDockControlLeft = New BarDockControl()
        barDockControlRight = New BarDockControl()
        BarButtonItem5 = New BarButtonItem()
        CType(GridControl1, ComponentModel.ISupportInitialize).BeginInit()
        CType(GridView1, ComponentModel.ISupportInitialize).BeginInit()
        CType(BarManager1, ComponentModel.ISupportInitialize).BeginInit()
        CType(BarAndDockingController1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GridControl1
        '
        resources.ApplyResources(GridControl1, "GridControl1")
        ' 
        ' 
        ' GridControl1.EmbeddedNavigator
        ' 
        GridControl1.EmbeddedNavigator.AccessibleDescription = resources.GetString("resource.AccessibleDescription")
        GridControl1.EmbeddedNavigator.AccessibleName = resources.GetString("resource.AccessibleName")
        GridControl1.EmbeddedNavigator.AllowHtmlTextInToolTip = CType(resources.GetObject("resource.AllowHtmlTextInToolTip"), DefaultBoolean)
        GridControl1.EmbeddedNavigator.Anchor = CType(resources.GetObject("resource.Anchor"), AnchorStyles)
        GridControl1.EmbeddedNavigator.BackgroundImage = CType(resources.GetObject("resource.BackgroundImage"), System.Drawing.Image)
        GridControl1.EmbeddedNavigator.BackgroundImageLayout = CType(resources.GetObject("resource.BackgroundImageLayout"), ImageLayout)
        GridControl1.EmbeddedNavigator.ImeMode = CType(resources.GetObject("resource.ImeMode"), ImeMode)
        GridControl1.EmbeddedNavigator.MaximumSize = CType(resources.GetObject("resource.MaximumSize"), System.Drawing.Size)
        GridControl1.EmbeddedNavigator.TextLocation = CType(resources.GetObject("resource.TextLocation"), NavigatorButtonsTextLocation)
        GridControl1.EmbeddedNavigator.ToolTip = resources.GetString("resource.ToolTip")
        GridControl1.EmbeddedNavigator.ToolTipIconType = CType(resources.GetObject("resource.ToolTipIconType"), ToolTipIconType)
        GridControl1.EmbeddedNavigator.ToolTipTitle = resources.GetString("resource.ToolTipTitle")
        GridControl1.MainView = GridView1
        GridControl1.Name = "GridControl1"
        GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {GridView1})
        ' 
        ' GridView1
        ' 
        GridView1.ActiveFilterEnabled = False
        resources.ApplyResources(GridView1, "GridView1")
        GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {ColumnRank, ColumnCriteria})
        GridView1.GridControl = GridControl1
        GridView1.Name = "GridView1"
        GridView1.OptionsBehavior.AllowAddRows = DefaultBoolean.False
        GridView1.OptionsBehavior.AllowDeleteRows = DefaultBoolean.False
        GridView1.OptionsBehavior.AllowFixedGroups = DefaultBoolean.False
        GridView1.OptionsCustomization.AllowColumnMoving = False
        GridView1.OptionsCustomization.AllowFilter = False
        GridView1.OptionsCustomization.AllowGroup = False
        GridView1.OptionsCustomization.AllowQuickHideColumns = False
        GridView1.OptionsCustomization.AllowSort = False
        GridView1.OptionsFilter.AllowFilterEditor = False
        GridView1.OptionsFind.AllowFindPanel = False
        GridView1.OptionsMenu.EnableColumnMenu = False
        GridView1.OptionsMenu.EnableFooterMenu = False
        GridView1.OptionsMenu.EnableGroupPanelMenu = False
        GridView1.OptionsMenu.ShowAddNewSummaryItem = DefaultBoolean.False
        GridView1.OptionsMenu.ShowAutoFilterRowItem = False
        GridView1.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        GridView1.OptionsMenu.ShowGroupSortSummaryItems = False
        GridView1.OptionsMenu.ShowSplitItem = False
        GridView1.OptionsMenu.ShowSummaryItemMode = DefaultBoolean.False
        GridView1.OptionsSelection.UseIndicatorForSelection = False
        GridView1.OptionsView.ShowGroupPanel = False
        GridView1.OptionsView.ShowIndicator = False
        ' 
        ' ColumnRank
        ' 
        resources.ApplyResources(ColumnRank, "ColumnRank")
        ColumnRank.Name = "ColumnRank"
        ' 
        ' ColumnCriteria
        ' 
        resources.ApplyResources(ColumnCriteria, "ColumnCriteria")
        ColumnCriteria.Name = "ColumnCriteria"
        ' 
        ' BarManager1
        ' 
        BarManager1.AllowCustomization = False
        BarManager1.AllowMoveBarOnToolbar = False
        BarManager1.AllowQuickCustomization = False
        BarManager1.Bars.AddRange(New Bar() {Bar1, Bar3})
        BarManager1.Controller = BarAndDockingController1
        BarManager1.DockControls.Add(barDockControlTop)
        BarManager1.DockControls.Add(barDockControlBottom)
        BarManager1.DockControls.Add(barDockControlLeft)
        BarManager1.DockControls.Add(barDockControlRight)
        BarManager1.Form = Me
        BarManager1.Items.AddRange(New BarItem() {btn_plus, btn_minus, btn_up, btn_down, BarButtonItem5})
        BarManager1.MaxItemId = 6
        BarManager1.StatusBar = Bar3
        ' 
        ' Bar1
        ' 
        resources.ApplyResources(Bar1, "Bar1")
        Bar1.BarName = "Toolbar"
        Bar1.CanDockStyle = BarCanDockStyle.Top
        Bar1.DockCol = 0
        Bar1.DockRow = 0
        Bar1.DockStyle = BarDockStyle.Top
        Bar1.LinksPersistInfo.AddRange(New LinkPersistInfo() {New LinkPersistInfo(btn_plus), New LinkPersistInfo(btn_minus), New LinkPersistInfo(btn_up), New LinkPersistInfo(btn_down)})
        Bar1.OptionsBar.DisableClose = True
        Bar1.OptionsBar.DisableCustomization = True
        Bar1.OptionsBar.DistanceBetweenItems = 5
        Bar1.OptionsBar.DrawDragBorder = False
        Bar1.OptionsBar.UseWholeRow = True
        ' 
        ' btn_plus
        ' 
        resources.ApplyResources(btn_plus, "btn_plus")
        btn_plus.Id = 0
        btn_plus.ImageOptions.Image = My.Resources.cells_row_add_16x16
        btn_plus.ImageOptions.ImageIndex = CType(resources.GetObject("btn_plus.ImageOptions.ImageIndex"), Integer)
        btn_plus.ImageOptions.LargeImageIndex = CType(resources.GetObject("btn_plus.ImageOptions.LargeImageIndex"), Integer)
        btn_plus.ImageOptions.SvgImage = CType(resources.GetObject("btn_plus.ImageOptions.SvgImage"), SvgImage)
        btn_plus.Name = "btn_plus"
        ' 
        ' btn_minus
        ' 
        resources.ApplyResources(btn_minus, "btn_minus")
        btn_minus.Enabled = False
        btn_minus.Id = 1
        btn_minus.ImageOptions.Image = My.Resources.cells_row_delete_16x16
        btn_minus.ImageOptions.ImageIndex = CType(resources.GetObject("btn_minus.ImageOptions.ImageIndex"), Integer)
        btn_minus.ImageOptions.LargeImageIndex = CType(resources.GetObject("btn_minus.ImageOptions.LargeImageIndex"), Integer)
        btn_minus.ImageOptions.SvgImage = CType(resources.GetObject("btn_minus.ImageOptions.SvgImage"), SvgImage)
        btn_minus.Name = "btn_minus"
        ' 
        ' btn_up
        ' 
        resources.ApplyResources(btn_up, "btn_up")
        btn_up.Enabled = False
        btn_up.Id = 2
        btn_up.ImageOptions.Image = My.Resources.cells_row_up_16x16
        btn_up.ImageOptions.ImageIndex = CType(resources.GetObject("btn_up.ImageOptions.ImageIndex"), Integer)
        btn_up.ImageOptions.LargeImageIndex = CType(resources.GetObject("btn_up.ImageOptions.LargeImageIndex"), Integer)
        btn_up.ImageOptions.SvgImage = CType(resources.GetObject("btn_up.ImageOptions.SvgImage"), SvgImage)
        btn_up.Name = "btn_up"
        ' 
        ' btn_down
        ' 
        resources.ApplyResources(btn_down, "btn_down")
        btn_down.Enabled = False
        btn_down.Id = 3
        btn_down.ImageOptions.Image = My.Resources.cells_row_down_16x16
        btn_down.ImageOptions.ImageIndex = CType(resources.GetObject("btn_down.ImageOptions.ImageIndex"), Integer)
        btn_down.ImageOptions.LargeImageIndex = CType(resources.GetObject("btn_down.ImageOptions.LargeImageIndex"), Integer)
        btn_down.ImageOptions.SvgImage = CType(resources.GetObject("btn_down.ImageOptions.SvgImage"), SvgImage)
        btn_down.Name = "btn_down"
        ' 
        ' Bar3
        ' 
        resources.ApplyResources(Bar3, "Bar3")
        Bar3.BarName = "Custom 3"
        Bar3.CanDockStyle = BarCanDockStyle.Bottom
        Bar3.DockCol = 0
        Bar3.DockRow = 0
        Bar3.DockStyle = BarDockStyle.Bottom
        Bar3.OptionsBar.AllowQuickCustomization = False
        Bar3.OptionsBar.DrawDragBorder = False
        Bar3.OptionsBar.UseWholeRow = True
        Bar3.Visible = False
        ' 
        ' BarAndDockingController1
        ' 
        BarAndDockingController1.AppearancesBar.Dock.BackColor = SystemColors.Control
        BarAndDockingController1.AppearancesBar.Dock.Options.UseBackColor = True
        BarAndDockingController1.AppearancesDocking.Panel.BackColor = System.Drawing.Color.FromArgb(CByte(0), CByte(0), CByte(192))
        BarAndDockingController1.AppearancesDocking.Panel.Options.UseBackColor = True
        BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        ' 
        ' barDockControlTop
        ' 
        resources.ApplyResources(barDockControlTop, "barDockControlTop")
        barDockControlTop.CausesValidation = False
        barDockControlTop.Manager = BarManager1
        ' 
        ' barDockControlBottom
        ' 
        resources.ApplyResources(barDockControlBottom, "barDockControlBottom")
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Manager = BarManager1
        ' 
        ' barDockControlLeft
        ' 
        resources.ApplyResources(barDockControlLeft, "barDockControlLeft")
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Manager = BarManager1
        ' 
        ' barDockControlRight
        ' 
        resources.ApplyResources(barDockControlRight, "barDockControlRight")
        barDockControlRight.CausesValidation = False
        barDockControlRight.Manager = BarManager1
        ' 
        ' BarButtonItem5
        ' 
        resources.ApplyResources(BarButtonItem5, "BarButtonItem5")
        BarButtonItem5.Id = 4
        BarButtonItem5.ImageOptions.ImageIndex = CType(resources.GetObject("BarButtonItem5.ImageOptions.ImageIndex"), Integer)
        BarButtonItem5.ImageOptions.LargeImageIndex = CType(resources.GetObject("BarButtonItem5.ImageOptions.LargeImageIndex"), Integer)
        BarButtonItem5.ImageOptions.SvgImage = CType(resources.GetObject("BarButtonItem5.ImageOptions.SvgImage"), SvgImage)
        BarButtonItem5.Name = "BarButtonItem5"
        ' 
        ' WireframeConditionalStyleGrid
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(GridControl1)
        Controls.Add(barDockControlLeft)
        Controls.Add(barDockControlRight)
        Controls.Add(barDockControlBottom)
        Controls.Add(barDockControlTop)
        Name = "WireframeConditionalStyleGrid"
        CType(GridControl1, ComponentModel.ISupportInitialize).EndInit()
        CType(GridView1, ComponentModel.ISupportInitialize).EndInit()
        CType(BarManager1, ComponentModel.ISupportInitialize).EndInit()
        CType(BarAndDockingController1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ColumnRank As Columns.GridColumn
    Friend WithEvents ColumnCriteria As Columns.GridColumn
    Friend WithEvents BarManager1 As BarManager
    Friend WithEvents Bar1 As Bar
    Friend WithEvents Bar3 As Bar
    Friend WithEvents barDockControlTop As BarDockControl
    Friend WithEvents barDockControlBottom As BarDockControl
    Friend WithEvents barDockControlLeft As BarDockControl
    Friend WithEvents barDockControlRight As BarDockControl
    Friend WithEvents btn_plus As BarButtonItem
    Friend WithEvents btn_minus As BarButtonItem
    Friend WithEvents btn_up As BarButtonItem
    Friend WithEvents btn_down As BarButtonItem
    Friend WithEvents BarButtonItem5 As BarButtonItem
    Friend WithEvents BarAndDockingController1 As BarAndDockingController
End Class
End Namespace
