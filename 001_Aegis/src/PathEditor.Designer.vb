<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PathEditor
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LineLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox

    Friend WithEvents CoordinateGrid As Stroma.Grid.GridControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PathEditor))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.GridContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.CopyToClipboardButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CSVDelimitedButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyTabDelimitedButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddNewVertextButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveSelectedVertexButton = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_extend = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_ext_start = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_ext_end = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_ext_both = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_apply = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.CoordinateGrid = New Stroma.Grid.GridControl()
        Me.LineLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.GridContextMenuStrip.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridContextMenuStrip
        '
        resources.ApplyResources(Me.GridContextMenuStrip, "GridContextMenuStrip")
        Me.GridContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem})
        Me.GridContextMenuStrip.Name = "GridContextMenuStrip"
        Me.SuperTooltip1.SetSuperTooltip(Me.GridContextMenuStrip, CType(resources.GetObject("GridContextMenuStrip.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'AddToolStripMenuItem
        '
        resources.ApplyResources(Me.AddToolStripMenuItem, "AddToolStripMenuItem")
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'DeleteToolStripMenuItem
        '
        resources.ApplyResources(Me.DeleteToolStripMenuItem, "DeleteToolStripMenuItem")
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAADCCA73EF1"
        '
        'CopyToClipboardButton
        '
        resources.ApplyResources(Me.CopyToClipboardButton, "CopyToClipboardButton")
        Me.CopyToClipboardButton.BeginGroup = True
        Me.CopyToClipboardButton.GlobalItem = False
        Me.CopyToClipboardButton.Image = My.Resources.clipboard_copy_32x32
        Me.CopyToClipboardButton.ImageSmall = My.Resources.clipboard_copy_32x32
        Me.CopyToClipboardButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.CopyToClipboardButton.Name = "CopyToClipboardButton"
        Me.CopyToClipboardButton.SplitButton = True
        Me.CopyToClipboardButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CSVDelimitedButton, Me.CopyTabDelimitedButton})
        Me.SuperTooltip1.SetSuperTooltip(Me.CopyToClipboardButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("CopyToClipboardButton.SuperTooltip.HeaderText"), resources.GetString("CopyToClipboardButton.SuperTooltip.BodyText"), resources.GetString("CopyToClipboardButton.SuperTooltip.FooterText"), My.Resources.clipboard_copy_32x32, CType(resources.GetObject("CopyToClipboardButton.SuperTooltip.CustomImage"), System.Drawing.Image), CType(resources.GetObject("CopyToClipboardButton.SuperTooltip.CustomImageSize"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("CopyToClipboardButton.SuperTooltip.ShowCloseButton"), Boolean), CType(resources.GetObject("CopyToClipboardButton.SuperTooltip.UseFooterIfCustomImage"), Boolean), CType(resources.GetObject("CopyToClipboardButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        '
        'CSVDelimitedButton
        '
        resources.ApplyResources(Me.CSVDelimitedButton, "CSVDelimitedButton")
        Me.CSVDelimitedButton.Image = My.Resources.clipboard_copy_csv_16x16
        Me.CSVDelimitedButton.Name = "CSVDelimitedButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.CSVDelimitedButton, CType(resources.GetObject("CSVDelimitedButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CopyTabDelimitedButton
        '
        resources.ApplyResources(Me.CopyTabDelimitedButton, "CopyTabDelimitedButton")
        Me.CopyTabDelimitedButton.Image = My.Resources.clipboard_copy_tsv_16x16
        Me.CopyTabDelimitedButton.Name = "CopyTabDelimitedButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.CopyTabDelimitedButton, CType(resources.GetObject("CopyTabDelimitedButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'AddNewVertextButton
        '
        resources.ApplyResources(Me.AddNewVertextButton, "AddNewVertextButton")
        Me.AddNewVertextButton.BeginGroup = True
        Me.AddNewVertextButton.Image = My.Resources.cells_row_add_32x32
        Me.AddNewVertextButton.Name = "AddNewVertextButton"
        Me.AddNewVertextButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddNewVertextButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddNewVertextButton.SuperTooltip.HeaderText"), resources.GetString("AddNewVertextButton.SuperTooltip.BodyText"), resources.GetString("AddNewVertextButton.SuperTooltip.FooterText"), My.Resources.cells_row_add_32x32, CType(resources.GetObject("AddNewVertextButton.SuperTooltip.CustomImage"), System.Drawing.Image), CType(resources.GetObject("AddNewVertextButton.SuperTooltip.CustomImageSize"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddNewVertextButton.SuperTooltip.ShowCloseButton"), Boolean), CType(resources.GetObject("AddNewVertextButton.SuperTooltip.UseFooterIfCustomImage"), Boolean), CType(resources.GetObject("AddNewVertextButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        '
        'RemoveSelectedVertexButton
        '
        resources.ApplyResources(Me.RemoveSelectedVertexButton, "RemoveSelectedVertexButton")
        Me.RemoveSelectedVertexButton.Image = My.Resources.cells_row_delete_32x32
        Me.RemoveSelectedVertexButton.Name = "RemoveSelectedVertexButton"
        Me.RemoveSelectedVertexButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveSelectedVertexButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RemoveSelectedVertexButton.SuperTooltip.HeaderText"), resources.GetString("RemoveSelectedVertexButton.SuperTooltip.BodyText"), resources.GetString("RemoveSelectedVertexButton.SuperTooltip.FooterText"), My.Resources.cells_row_delete_32x32, CType(resources.GetObject("RemoveSelectedVertexButton.SuperTooltip.CustomImage"), System.Drawing.Image), CType(resources.GetObject("RemoveSelectedVertexButton.SuperTooltip.CustomImageSize"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("RemoveSelectedVertexButton.SuperTooltip.ShowCloseButton"), Boolean), CType(resources.GetObject("RemoveSelectedVertexButton.SuperTooltip.UseFooterIfCustomImage"), Boolean), CType(resources.GetObject("RemoveSelectedVertexButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        '
        'btn_extend
        '
        resources.ApplyResources(Me.btn_extend, "btn_extend")
        Me.btn_extend.BeginGroup = True
        Me.btn_extend.Image = My.Resources.extend_polyline_32x32
        Me.btn_extend.Name = "btn_extend"
        Me.btn_extend.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_ext_start, Me.btn_ext_end, Me.btn_ext_both})
        Me.btn_extend.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_extend, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_extend.SuperTooltip.HeaderText"), resources.GetString("btn_extend.SuperTooltip.BodyText"), resources.GetString("btn_extend.SuperTooltip.FooterText"), CType(resources.GetObject("btn_extend.SuperTooltip.CustomImage"), System.Drawing.Image), CType(resources.GetObject("btn_extend.SuperTooltip.CustomImageSize"), System.Drawing.Image), CType(resources.GetObject("btn_extend.SuperTooltip.CustomSize"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_ext_start
        '
        resources.ApplyResources(Me.btn_ext_start, "btn_ext_start")
        Me.btn_ext_start.Name = "btn_ext_start"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ext_start, CType(resources.GetObject("btn_ext_start.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_ext_end
        '
        resources.ApplyResources(Me.btn_ext_end, "btn_ext_end")
        Me.btn_ext_end.Name = "btn_ext_end"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ext_end, CType(resources.GetObject("btn_ext_end.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_ext_both
        '
        resources.ApplyResources(Me.btn_ext_both, "btn_ext_both")
        Me.btn_ext_both.Name = "btn_ext_both"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ext_both, CType(resources.GetObject("btn_ext_both.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_apply)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.CoordinateGrid)
        Me.PanelEx1.Controls.Add(Me.LineLengthUnitNumericDisplayTextbox)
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
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ok, CType(resources.GetObject("btn_ok.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cancel, CType(resources.GetObject("btn_cancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_apply
        '
        resources.ApplyResources(Me.btn_apply, "btn_apply")
        Me.btn_apply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_apply.Name = "btn_apply"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_apply, CType(resources.GetObject("btn_apply.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CoordinateGrid
        '
        resources.ApplyResources(Me.CoordinateGrid, "CoordinateGrid")
        Me.CoordinateGrid.AllowEdit = True
        Me.CoordinateGrid.AllowMultipleSelection = True
        Me.CoordinateGrid.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.CoordinateGrid.ContextMenuStrip = Me.GridContextMenuStrip
        Me.CoordinateGrid.DataSource = Nothing
        Me.CoordinateGrid.DefaultRowHeight = 0
        Me.CoordinateGrid.DisplayBaseUnits = False
        Me.CoordinateGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.HorizontalOnly
        Me.CoordinateGrid.GridTitle = Nothing
        Me.CoordinateGrid.HScrollOffset = 0
        Me.CoordinateGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.CoordinateGrid.Name = "CoordinateGrid"
        Me.CoordinateGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.CoordinateGrid.ShowCheckBoxes = False
        Me.CoordinateGrid.ShowColumnHeaders = True
        Me.CoordinateGrid.ShowRowHeaders = False
        Me.SuperTooltip1.SetSuperTooltip(Me.CoordinateGrid, CType(resources.GetObject("CoordinateGrid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.CoordinateGrid.VScrollOffset = 0
        '
        'LineLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.LineLengthUnitNumericDisplayTextbox, "LineLengthUnitNumericDisplayTextbox")
        Me.LineLengthUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.LineLengthUnitNumericDisplayTextbox.DefaultUnit = My.Resources.UI_Strings.IN_LENGTH
        Me.LineLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.LineLengthUnitNumericDisplayTextbox.IsEditable = False
        DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = Double.MinValue
        Me.LineLengthUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.LineLengthUnitNumericDisplayTextbox.Name = "LineLengthUnitNumericDisplayTextbox"
        Me.LineLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.LineLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.LineLengthUnitNumericDisplayTextbox, CType(resources.GetObject("LineLengthUnitNumericDisplayTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LineLengthUnitNumericDisplayTextbox.TabStop = False
        Me.LineLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.LineLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.LineLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.LineLengthUnitNumericDisplayTextbox.Value = 0R
        '
        'RibbonBar1
        '
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundHoverEnabled = False
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CopyToClipboardButton, Me.AddNewVertextButton, Me.RemoveSelectedVertexButton, Me.btn_extend})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAADCCA73EF1"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar1, CType(resources.GetObject("RibbonBar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        '
        'PathEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBar1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PathEditor"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.GridContextMenuStrip.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GridContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents CopyToClipboardButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents CopyTabDelimitedButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents CSVDelimitedButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents AddNewVertextButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RemoveSelectedVertexButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_extend As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_ext_start As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_ext_end As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_ext_both As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_apply As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
End Class
