<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VoxelizeMeshForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VoxelizeMeshForm))
        Me.panel_back = New DevComponents.DotNetBar.PanelEx()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.cvp_original = New UU_CAD.CADViewportControl()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.grid_original = New CalteNor.AwesomeSupergrid()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.cvp_preview = New UU_CAD.CADViewportControl()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.grid_preview = New CalteNor.AwesomeSupergrid()
        Me.panel_ok = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.dui_voxel_edge_length = New CalteNor.DoubleUnitInput3()
        Me.ii_relax_iterations = New DevComponents.Editors.IntegerInput()
        Me.btn_start_stop = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.bi_backfaces_grey = New DevComponents.DotNetBar.ButtonItem()
        Me.bi_show_triangles = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.cb_subtract_voids = New DevComponents.DotNetBar.CheckBoxItem()
        Me.cb_keep_original = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ControlContainerItem5 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.pbi_vox_progress = New DevComponents.DotNetBar.ProgressBarItem()
        Me.panel_back.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_ok.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar1.SuspendLayout()
        CType(Me.ii_relax_iterations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panel_back
        '
        resources.ApplyResources(Me.panel_back, "panel_back")
        Me.panel_back.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_back.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_back.Controls.Add(Me.TableLayoutPanel1)
        Me.panel_back.Controls.Add(Me.panel_ok)
        Me.panel_back.Controls.Add(Me.Bar1)
        Me.panel_back.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_back.Name = "panel_back"
        Me.panel_back.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_back.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_back.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_back.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_back.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Right
        Me.panel_back.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_back.Style.GradientAngle = 90
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx1, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.cvp_original)
        Me.PanelEx3.Controls.Add(Me.lbl_title)
        Me.PanelEx3.Controls.Add(Me.grid_original)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'cvp_original
        '
        resources.ApplyResources(Me.cvp_original, "cvp_original")
        Me.cvp_original.BackColor = System.Drawing.SystemColors.Control
        Me.cvp_original.BottomColor = System.Drawing.Color.White
        Me.cvp_original.CancelContextMenuItemVisible = False
        Me.cvp_original.CursorAnnotation = Nothing
        Me.cvp_original.DisplayBaseUnits = True
        Me.cvp_original.DisplayHints = UU_CAD.CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
        Me.cvp_original.DrawArrowHead = False
        Me.cvp_original.DrawSurface = True
        Me.cvp_original.ErrorMessage = Nothing
        Me.cvp_original.HintWindowBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.cvp_original.HintWindowTextColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.cvp_original.Name = "cvp_original"
        Me.cvp_original.RenderingQuality = UU_CAD.CADViewportControl.CADRenderingQuality.HighQuality
        Me.cvp_original.SelectionMode = False
        Me.cvp_original.ShowBackfaceAsGray = False
        Me.cvp_original.ShowEdges = True
        Me.cvp_original.ShowSilhouettes = True
        Me.cvp_original.TopColor = System.Drawing.Color.LightBlue
        Me.cvp_original.ViewportTextFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cvp_original.ViewportTextInsideColor = System.Drawing.Color.Empty
        Me.cvp_original.ViewportTextOutlineColor = System.Drawing.Color.Empty
        Me.cvp_original.ViewportTextOutlineThickness = 0.0!
        Me.cvp_original.Wireframe = False
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        Me.lbl_title.BackColor = System.Drawing.Color.Transparent
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbl_title.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'grid_original
        '
        resources.ApplyResources(Me.grid_original, "grid_original")
        Me.grid_original.DisplayedDigits = 2
        Me.grid_original.DisplayTrailingZeros = True
        Me.grid_original.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.grid_original.isProjectMetric = True
        Me.grid_original.LicenseKey = "<SUPERGRID-LICENSE-KEY>"
        Me.grid_original.Name = "grid_original"
        Me.grid_original.PrimaryGrid.Caption.Text = resources.GetString("grid_original.PrimaryGrid.Caption.Text")
        Me.grid_original.PrimaryGrid.Footer.Text = resources.GetString("grid_original.PrimaryGrid.Footer.Text")
        Me.grid_original.PrimaryGrid.GroupByRow.Text = resources.GetString("grid_original.PrimaryGrid.GroupByRow.Text")
        Me.grid_original.PrimaryGrid.Header.Text = resources.GetString("grid_original.PrimaryGrid.Header.Text")
        Me.grid_original.PrimaryGrid.NoRowsText = resources.GetString("grid_original.PrimaryGrid.NoRowsText")
        Me.grid_original.PrimaryGrid.NullString = resources.GetString("grid_original.PrimaryGrid.NullString")
        Me.grid_original.PrimaryGrid.Title.Text = resources.GetString("grid_original.PrimaryGrid.Title.Text")
        Me.grid_original.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.cvp_preview)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.grid_preview)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'cvp_preview
        '
        resources.ApplyResources(Me.cvp_preview, "cvp_preview")
        Me.cvp_preview.BackColor = System.Drawing.SystemColors.Control
        Me.cvp_preview.BottomColor = System.Drawing.Color.White
        Me.cvp_preview.CancelContextMenuItemVisible = False
        Me.cvp_preview.CursorAnnotation = Nothing
        Me.cvp_preview.DisplayBaseUnits = True
        Me.cvp_preview.DisplayHints = UU_CAD.CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
        Me.cvp_preview.DrawArrowHead = False
        Me.cvp_preview.DrawSurface = True
        Me.cvp_preview.ErrorMessage = Nothing
        Me.cvp_preview.HintWindowBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.cvp_preview.HintWindowTextColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.cvp_preview.Name = "cvp_preview"
        Me.cvp_preview.RenderingQuality = UU_CAD.CADViewportControl.CADRenderingQuality.HighQuality
        Me.cvp_preview.SelectionMode = False
        Me.cvp_preview.ShowBackfaceAsGray = False
        Me.cvp_preview.ShowEdges = True
        Me.cvp_preview.ShowSilhouettes = True
        Me.cvp_preview.TopColor = System.Drawing.Color.LightBlue
        Me.cvp_preview.ViewportTextFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cvp_preview.ViewportTextInsideColor = System.Drawing.Color.Empty
        Me.cvp_preview.ViewportTextOutlineColor = System.Drawing.Color.Empty
        Me.cvp_preview.ViewportTextOutlineThickness = 0.0!
        Me.cvp_preview.Wireframe = False
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'grid_preview
        '
        resources.ApplyResources(Me.grid_preview, "grid_preview")
        Me.grid_preview.DisplayedDigits = 2
        Me.grid_preview.DisplayTrailingZeros = True
        Me.grid_preview.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.grid_preview.isProjectMetric = True
        Me.grid_preview.LicenseKey = "<SUPERGRID-LICENSE-KEY>"
        Me.grid_preview.Name = "grid_preview"
        Me.grid_preview.PrimaryGrid.Caption.Text = resources.GetString("grid_preview.PrimaryGrid.Caption.Text")
        Me.grid_preview.PrimaryGrid.Footer.Text = resources.GetString("grid_preview.PrimaryGrid.Footer.Text")
        Me.grid_preview.PrimaryGrid.GroupByRow.Text = resources.GetString("grid_preview.PrimaryGrid.GroupByRow.Text")
        Me.grid_preview.PrimaryGrid.Header.Text = resources.GetString("grid_preview.PrimaryGrid.Header.Text")
        Me.grid_preview.PrimaryGrid.NoRowsText = resources.GetString("grid_preview.PrimaryGrid.NoRowsText")
        Me.grid_preview.PrimaryGrid.NullString = resources.GetString("grid_preview.PrimaryGrid.NullString")
        Me.grid_preview.PrimaryGrid.Title.Text = resources.GetString("grid_preview.PrimaryGrid.Title.Text")
        Me.grid_preview.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        '
        'panel_ok
        '
        resources.ApplyResources(Me.panel_ok, "panel_ok")
        Me.panel_ok.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_ok.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_ok.Controls.Add(Me.btn_ok)
        Me.panel_ok.Controls.Add(Me.btn_cancel)
        Me.panel_ok.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_ok.Name = "panel_ok"
        Me.panel_ok.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_ok.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_ok.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_ok.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_ok.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_ok.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_ok.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_ok.Style.GradientAngle = 90
        '
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.Controls.Add(Me.dui_voxel_edge_length)
        Me.Bar1.Controls.Add(Me.ii_relax_iterations)
        Me.Bar1.Controls.Add(Me.btn_start_stop)
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.LabelItem1, Me.ControlContainerItem3, Me.LabelItem2, Me.ControlContainerItem1, Me.cb_subtract_voids, Me.cb_keep_original, Me.ControlContainerItem5, Me.pbi_vox_progress})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 8
        Me.Bar1.PaddingRight = 8
        Me.Bar1.PaddingTop = 6
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabStop = False
        '
        'dui_voxel_edge_length
        '
        resources.ApplyResources(Me.dui_voxel_edge_length, "dui_voxel_edge_length")
        Me.dui_voxel_edge_length.BackColor = System.Drawing.Color.Transparent
        Me.dui_voxel_edge_length.isInfinityDisplayed = False
        Me.dui_voxel_edge_length.IsInputReadOnly = False
        Me.dui_voxel_edge_length.isNaNDisplayed = False
        Me.dui_voxel_edge_length.isZeroDisplayed = False
        Me.dui_voxel_edge_length.LeaveSpaceForPushButton = False
        Me.dui_voxel_edge_length.MinBaseValue = 0.0R
        Me.dui_voxel_edge_length.Name = "dui_voxel_edge_length"
        Me.dui_voxel_edge_length.DisplayedDigits = 0
        Me.dui_voxel_edge_length.PushButtonChecked = True
        Me.dui_voxel_edge_length.PushButtonEnabled = True
        Me.dui_voxel_edge_length.PushButtonImage = CType(resources.GetObject("dui_voxel_edge_length.PushButtonImage"), System.Drawing.Image)
        Me.dui_voxel_edge_length.ShowRequiredInputHighlight = True
        Me.dui_voxel_edge_length.WidthOfUnitSelector = 30
        '
        'ii_relax_iterations
        '
        resources.ApplyResources(Me.ii_relax_iterations, "ii_relax_iterations")
        '
        '
        '
        Me.ii_relax_iterations.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_relax_iterations.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_relax_iterations.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonCalculator.Image = CType(resources.GetObject("ii_relax_iterations.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonCalculator.Text = resources.GetString("ii_relax_iterations.ButtonCalculator.Text")
        Me.ii_relax_iterations.ButtonCalculator.Tooltip = resources.GetString("ii_relax_iterations.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.ii_relax_iterations.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonClear.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonClear.Image = CType(resources.GetObject("ii_relax_iterations.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonClear.Text = resources.GetString("ii_relax_iterations.ButtonClear.Text")
        Me.ii_relax_iterations.ButtonClear.Tooltip = resources.GetString("ii_relax_iterations.ButtonClear.Tooltip")
        '
        '
        '
        Me.ii_relax_iterations.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonCustom.Image = CType(resources.GetObject("ii_relax_iterations.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonCustom.Text = resources.GetString("ii_relax_iterations.ButtonCustom.Text")
        Me.ii_relax_iterations.ButtonCustom.Tooltip = resources.GetString("ii_relax_iterations.ButtonCustom.Tooltip")
        '
        '
        '
        Me.ii_relax_iterations.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonCustom2.Image = CType(resources.GetObject("ii_relax_iterations.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonCustom2.Text = resources.GetString("ii_relax_iterations.ButtonCustom2.Text")
        Me.ii_relax_iterations.ButtonCustom2.Tooltip = resources.GetString("ii_relax_iterations.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.ii_relax_iterations.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonDropDown.Image = CType(resources.GetObject("ii_relax_iterations.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonDropDown.Text = resources.GetString("ii_relax_iterations.ButtonDropDown.Text")
        Me.ii_relax_iterations.ButtonDropDown.Tooltip = resources.GetString("ii_relax_iterations.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.ii_relax_iterations.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_relax_iterations.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_relax_iterations.ButtonFreeText.Image = CType(resources.GetObject("ii_relax_iterations.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_relax_iterations.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_relax_iterations.ButtonFreeText.Text = resources.GetString("ii_relax_iterations.ButtonFreeText.Text")
        Me.ii_relax_iterations.ButtonFreeText.Tooltip = resources.GetString("ii_relax_iterations.ButtonFreeText.Tooltip")
        Me.ii_relax_iterations.Name = "ii_relax_iterations"
        Me.ii_relax_iterations.ShowUpDown = True
        '
        'btn_start_stop
        '
        resources.ApplyResources(Me.btn_start_stop, "btn_start_stop")
        Me.btn_start_stop.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_start_stop.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_start_stop.Name = "btn_start_stop"
        Me.btn_start_stop.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ButtonItem1
        '
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        Me.ButtonItem1.AutoExpandOnClick = True
        Me.ButtonItem1.Image = Global.Aegis.My.Resources.settings_options_16x16
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bi_backfaces_grey, Me.bi_show_triangles})
        '
        'bi_backfaces_grey
        '
        resources.ApplyResources(Me.bi_backfaces_grey, "bi_backfaces_grey")
        Me.bi_backfaces_grey.AutoCheckOnClick = True
        Me.bi_backfaces_grey.Checked = True
        Me.bi_backfaces_grey.Name = "bi_backfaces_grey"
        '
        'bi_show_triangles
        '
        resources.ApplyResources(Me.bi_show_triangles, "bi_show_triangles")
        Me.bi_show_triangles.AutoCheckOnClick = True
        Me.bi_show_triangles.Name = "bi_show_triangles"
        '
        'LabelItem1
        '
        Me.LabelItem1.BeginGroup = True
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.Name = "LabelItem1"
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        resources.ApplyResources(Me.ControlContainerItem3, "ControlContainerItem3")
        Me.ControlContainerItem3.Control = Me.dui_voxel_edge_length
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'LabelItem2
        '
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.Name = "LabelItem2"
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        resources.ApplyResources(Me.ControlContainerItem1, "ControlContainerItem1")
        Me.ControlContainerItem1.Control = Me.ii_relax_iterations
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'cb_subtract_voids
        '
        Me.cb_subtract_voids.BeginGroup = True
        resources.ApplyResources(Me.cb_subtract_voids, "cb_subtract_voids")
        Me.cb_subtract_voids.Name = "cb_subtract_voids"
        '
        'cb_keep_original
        '
        resources.ApplyResources(Me.cb_keep_original, "cb_keep_original")
        Me.cb_keep_original.Name = "cb_keep_original"
        '
        'ControlContainerItem5
        '
        Me.ControlContainerItem5.AllowItemResize = False
        Me.ControlContainerItem5.BeginGroup = True
        resources.ApplyResources(Me.ControlContainerItem5, "ControlContainerItem5")
        Me.ControlContainerItem5.Control = Me.btn_start_stop
        Me.ControlContainerItem5.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem5.Name = "ControlContainerItem5"
        '
        'pbi_vox_progress
        '
        Me.pbi_vox_progress.BackStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.pbi_vox_progress, "pbi_vox_progress")
        Me.pbi_vox_progress.ChunkGradientAngle = 0.0!
        Me.pbi_vox_progress.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.pbi_vox_progress.Name = "pbi_vox_progress"
        Me.pbi_vox_progress.RecentlyUsed = False
        Me.pbi_vox_progress.TextVisible = True
        Me.pbi_vox_progress.Visible = False
        Me.pbi_vox_progress.Width = 150
        '
        'VoxelizeMeshForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_back)
        Me.Name = "VoxelizeMeshForm"
        Me.panel_back.ResumeLayout(False)
        Me.panel_back.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_ok.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar1.ResumeLayout(False)
        CType(Me.ii_relax_iterations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_back As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_ok As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents dui_voxel_edge_length As CalteNor.DoubleUnitInput3
    Friend WithEvents ii_relax_iterations As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents cb_subtract_voids As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cb_keep_original As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cvp_preview As UU_CAD.CADViewportControl
    Friend WithEvents cvp_original As UU_CAD.CADViewportControl
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents pbi_vox_progress As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents btn_start_stop As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ControlContainerItem5 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents grid_original As CalteNor.AwesomeSupergrid
    Friend WithEvents grid_preview As CalteNor.AwesomeSupergrid
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bi_backfaces_grey As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bi_show_triangles As DevComponents.DotNetBar.ButtonItem
End Class
