<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableEditor))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.btn_paste = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cut = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.insertRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.clearCellContents = New DevComponents.DotNetBar.ButtonItem()
        Me.insertColumnButton = New DevComponents.DotNetBar.ButtonItem()
        Me.removeColumnButton = New DevComponents.DotNetBar.ButtonItem()
        Me.columnLeftButton = New DevComponents.DotNetBar.ButtonItem()
        Me.columnRightButton = New DevComponents.DotNetBar.ButtonItem()
        Me.removeRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.moveRowDown = New DevComponents.DotNetBar.ButtonItem()
        Me.rowUpButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar5 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar4 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.container_cutCopy = New DevComponents.DotNetBar.ItemContainer()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.StromaGrid1 = New CalteNor.StromaGrid()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'btn_paste
        '
        resources.ApplyResources(Me.btn_paste, "btn_paste")
        Me.btn_paste.Enabled = False
        Me.btn_paste.Image = Global.Aegis.My.Resources.Resources.clipboard_paste_32x23
        Me.btn_paste.Name = "btn_paste"
        Me.btn_paste.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_paste, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_paste.SuperTooltip"), resources.GetString("btn_paste.SuperTooltip1"), resources.GetString("btn_paste.SuperTooltip2"), Global.Aegis.My.Resources.Resources.clipboard_paste_32x23, CType(resources.GetObject("btn_paste.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_paste.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_cut
        '
        resources.ApplyResources(Me.btn_cut, "btn_cut")
        Me.btn_cut.Enabled = False
        Me.btn_cut.Image = Global.Aegis.My.Resources.Resources.clipboard_cut
        Me.btn_cut.Name = "btn_cut"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cut, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_cut.SuperTooltip"), resources.GetString("btn_cut.SuperTooltip1"), resources.GetString("btn_cut.SuperTooltip2"), Global.Aegis.My.Resources.Resources.clipboard_cut_32x32, CType(resources.GetObject("btn_cut.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_cut.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_copy
        '
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        Me.btn_copy.Enabled = False
        Me.btn_copy.Image = Global.Aegis.My.Resources.Resources.clipboard_copy
        Me.btn_copy.Name = "btn_copy"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_copy, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_copy.SuperTooltip"), resources.GetString("btn_copy.SuperTooltip1"), resources.GetString("btn_copy.SuperTooltip2"), Global.Aegis.My.Resources.Resources.clipboard_copy_32x32, CType(resources.GetObject("btn_copy.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_copy.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'insertRowButton
        '
        resources.ApplyResources(Me.insertRowButton, "insertRowButton")
        Me.insertRowButton.BeginGroup = True
        Me.insertRowButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.insertRowButton.Image = Global.Aegis.My.Resources.Resources.cells_row_insert_32x32
        Me.insertRowButton.Name = "insertRowButton"
        Me.insertRowButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.insertRowButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("insertRowButton.SuperTooltip"), resources.GetString("insertRowButton.SuperTooltip1"), resources.GetString("insertRowButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_row_insert_32x32, CType(resources.GetObject("insertRowButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("insertRowButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'clearCellContents
        '
        resources.ApplyResources(Me.clearCellContents, "clearCellContents")
        Me.clearCellContents.BeginGroup = True
        Me.clearCellContents.Enabled = False
        Me.clearCellContents.Image = Global.Aegis.My.Resources.Resources.cells_erase_32x32
        Me.clearCellContents.Name = "clearCellContents"
        Me.clearCellContents.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.clearCellContents, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("clearCellContents.SuperTooltip"), resources.GetString("clearCellContents.SuperTooltip1"), resources.GetString("clearCellContents.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_erase_32x32, CType(resources.GetObject("clearCellContents.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("clearCellContents.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'insertColumnButton
        '
        resources.ApplyResources(Me.insertColumnButton, "insertColumnButton")
        Me.insertColumnButton.BeginGroup = True
        Me.insertColumnButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.insertColumnButton.Image = Global.Aegis.My.Resources.Resources.cells_column_insert_32x32
        Me.insertColumnButton.Name = "insertColumnButton"
        Me.insertColumnButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.insertColumnButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("insertColumnButton.SuperTooltip"), resources.GetString("insertColumnButton.SuperTooltip1"), resources.GetString("insertColumnButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_column_insert_32x32, CType(resources.GetObject("insertColumnButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("insertColumnButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'removeColumnButton
        '
        resources.ApplyResources(Me.removeColumnButton, "removeColumnButton")
        Me.removeColumnButton.Enabled = False
        Me.removeColumnButton.Image = Global.Aegis.My.Resources.Resources.cells_column_delete_32x32
        Me.removeColumnButton.Name = "removeColumnButton"
        Me.removeColumnButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.removeColumnButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("removeColumnButton.SuperTooltip"), resources.GetString("removeColumnButton.SuperTooltip1"), resources.GetString("removeColumnButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_column_delete_32x32, CType(resources.GetObject("removeColumnButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("removeColumnButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'columnLeftButton
        '
        resources.ApplyResources(Me.columnLeftButton, "columnLeftButton")
        Me.columnLeftButton.Enabled = False
        Me.columnLeftButton.Image = Global.Aegis.My.Resources.Resources.cells_column_left_32x32
        Me.columnLeftButton.Name = "columnLeftButton"
        Me.columnLeftButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.columnLeftButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("columnLeftButton.SuperTooltip"), resources.GetString("columnLeftButton.SuperTooltip1"), resources.GetString("columnLeftButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_column_left_32x32, CType(resources.GetObject("columnLeftButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("columnLeftButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'columnRightButton
        '
        resources.ApplyResources(Me.columnRightButton, "columnRightButton")
        Me.columnRightButton.Enabled = False
        Me.columnRightButton.Image = Global.Aegis.My.Resources.Resources.cells_column_right_32x32
        Me.columnRightButton.Name = "columnRightButton"
        Me.columnRightButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.columnRightButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("columnRightButton.SuperTooltip"), resources.GetString("columnRightButton.SuperTooltip1"), resources.GetString("columnRightButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_column_right_32x32, CType(resources.GetObject("columnRightButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("columnRightButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'removeRowButton
        '
        resources.ApplyResources(Me.removeRowButton, "removeRowButton")
        Me.removeRowButton.Enabled = False
        Me.removeRowButton.Image = Global.Aegis.My.Resources.Resources.cells_row_delete_32x32
        Me.removeRowButton.Name = "removeRowButton"
        Me.removeRowButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.removeRowButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("removeRowButton.SuperTooltip"), resources.GetString("removeRowButton.SuperTooltip1"), resources.GetString("removeRowButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_row_delete_32x32, CType(resources.GetObject("removeRowButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("removeRowButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'moveRowDown
        '
        resources.ApplyResources(Me.moveRowDown, "moveRowDown")
        Me.moveRowDown.Enabled = False
        Me.moveRowDown.Image = Global.Aegis.My.Resources.Resources.cells_row_down_32x32
        Me.moveRowDown.Name = "moveRowDown"
        Me.moveRowDown.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.moveRowDown, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("moveRowDown.SuperTooltip"), resources.GetString("moveRowDown.SuperTooltip1"), resources.GetString("moveRowDown.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_row_down_32x32, CType(resources.GetObject("moveRowDown.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("moveRowDown.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'rowUpButton
        '
        resources.ApplyResources(Me.rowUpButton, "rowUpButton")
        Me.rowUpButton.Enabled = False
        Me.rowUpButton.Image = Global.Aegis.My.Resources.Resources.cells_row_up_32x32
        Me.rowUpButton.Name = "rowUpButton"
        Me.rowUpButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.rowUpButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rowUpButton.SuperTooltip"), resources.GetString("rowUpButton.SuperTooltip1"), resources.GetString("rowUpButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.cells_row_up_32x32, CType(resources.GetObject("rowUpButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rowUpButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RibbonClientPanel1
        '
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = "RibbonClientPanel"
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar5)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar4)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar3)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar2)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonPanel1, CType(resources.GetObject("RibbonPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar5
        '
        resources.ApplyResources(Me.RibbonBar5, "RibbonBar5")
        Me.RibbonBar5.AutoOverflowEnabled = True
        Me.RibbonBar5.AutoSizeIncludesTitle = True
        Me.RibbonBar5.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.ContainerControlProcessDialogKey = True
        Me.RibbonBar5.DragDropSupport = True
        Me.RibbonBar5.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.clearCellContents})
        Me.RibbonBar5.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar5.Name = "RibbonBar5"
        Me.RibbonBar5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar5, CType(resources.GetObject("RibbonBar5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'RibbonBar4
        '
        resources.ApplyResources(Me.RibbonBar4, "RibbonBar4")
        Me.RibbonBar4.AutoOverflowEnabled = True
        Me.RibbonBar4.AutoSizeIncludesTitle = True
        Me.RibbonBar4.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.ContainerControlProcessDialogKey = True
        Me.RibbonBar4.DragDropSupport = True
        Me.RibbonBar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.insertColumnButton, Me.removeColumnButton, Me.columnLeftButton, Me.columnRightButton})
        Me.RibbonBar4.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar4.Name = "RibbonBar4"
        Me.RibbonBar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar4, CType(resources.GetObject("RibbonBar4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar4.TabStop = False
        Me.RibbonBar4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'RibbonBar3
        '
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.AutoOverflowEnabled = True
        Me.RibbonBar3.AutoSizeIncludesTitle = True
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        Me.RibbonBar3.DragDropSupport = True
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.insertRowButton, Me.removeRowButton, Me.moveRowDown, Me.rowUpButton})
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar3, CType(resources.GetObject("RibbonBar3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar3.TabStop = False
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.AutoSizeIncludesTitle = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_paste, Me.container_cutCopy})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar2.TabStop = False
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'container_cutCopy
        '
        Me.container_cutCopy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.container_cutCopy, "container_cutCopy")
        Me.container_cutCopy.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.container_cutCopy.Name = "container_cutCopy"
        Me.container_cutCopy.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cut, Me.btn_copy})
        Me.SuperTooltip1.SetSuperTooltip(Me.container_cutCopy, CType(resources.GetObject("container_cutCopy.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.container_cutCopy.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.StromaGrid1)
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'StromaGrid1
        '
        resources.ApplyResources(Me.StromaGrid1, "StromaGrid1")
        Me.StromaGrid1.DataSource = Nothing
        Me.StromaGrid1.DisplayBaseUnits = False
        Me.StromaGrid1.Name = "StromaGrid1"
        Me.StromaGrid1.PreventNonNumericPaste = False
        Me.StromaGrid1.RetainEmptyEntries = True
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaGrid1, CType(resources.GetObject("StromaGrid1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2010WithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.abortButton, CType(resources.GetObject("abortButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2010WithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.okButton, CType(resources.GetObject("okButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'TableEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonClientPanel1)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TableEditor"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("TableEditor.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar5 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents clearCellContents As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar4 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents insertColumnButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents removeColumnButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents insertRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents removeRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents moveRowDown As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_paste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents container_cutCopy As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_cut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents columnLeftButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents columnRightButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rowUpButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents StromaGrid1 As CalteNor.StromaGrid
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
End Class
