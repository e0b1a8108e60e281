<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FixedPivotSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FixedPivotSettings))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.PivotGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.XGridColumn = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.YGridColumn = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.GridColumn3 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.UseFixedPivotsCheckBox = New DevComponents.DotNetBar.CheckBoxItem()
        Me.AddRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.PivotGrid)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        '
        'PivotGrid
        '
        resources.ApplyResources(Me.PivotGrid, "PivotGrid")
        '
        '
        '
        Me.PivotGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.PivotGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.PivotGrid.Name = "PivotGrid"
        Me.PivotGrid.PrimaryGrid.AllowRowDelete = True
        Me.PivotGrid.PrimaryGrid.AllowRowInsert = True
        Me.PivotGrid.PrimaryGrid.Columns.Add(Me.XGridColumn)
        Me.PivotGrid.PrimaryGrid.Columns.Add(Me.YGridColumn)
        Me.PivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn3)
        Me.PivotGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.RowWithCellHighlight
        Me.PivotGrid.PrimaryGrid.UseAlternateColumnStyle = True
        Me.PivotGrid.PrimaryGrid.UseAlternateRowStyle = True
        Me.PivotGrid.TouchEnabled = False
        '
        'XGridColumn
        '
        Me.XGridColumn.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.XGridColumn.DefaultNewRowCellValue = "0"
        Me.XGridColumn.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
        resources.ApplyResources(Me.XGridColumn, "XGridColumn")
        Me.XGridColumn.MinimumWidth = 25
        Me.XGridColumn.Name = "XGridColumn"
        Me.XGridColumn.NullString = "0"
        Me.XGridColumn.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.AscDescNone
        '
        'YGridColumn
        '
        Me.YGridColumn.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.YGridColumn.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
        resources.ApplyResources(Me.YGridColumn, "YGridColumn")
        Me.YGridColumn.MinimumWidth = 25
        Me.YGridColumn.Name = "YGridColumn"
        Me.YGridColumn.NullString = "0"
        Me.YGridColumn.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.AscDescNone
        '
        'GridColumn3
        '
        Me.GridColumn3.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.GridColumn3.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridNumericUpDownEditControl)
        resources.ApplyResources(Me.GridColumn3, "GridColumn3")
        Me.GridColumn3.MinimumWidth = 25
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.ResizeMode = DevComponents.DotNetBar.SuperGrid.ColumnResizeMode.AutoSize
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UseFixedPivotsCheckBox, Me.AddRowButton, Me.RemoveRowButton})
        Me.RibbonBar1.ItemSpacing = 3
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        '
        'UseFixedPivotsCheckBox
        '
        Me.UseFixedPivotsCheckBox.Name = "UseFixedPivotsCheckBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.UseFixedPivotsCheckBox, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("UseFixedPivotsCheckBox.SuperTooltip"), resources.GetString("UseFixedPivotsCheckBox.SuperTooltip1"), resources.GetString("UseFixedPivotsCheckBox.SuperTooltip2"), My.Resources.fixed_pivots_64x64, CType(resources.GetObject("UseFixedPivotsCheckBox.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("UseFixedPivotsCheckBox.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.UseFixedPivotsCheckBox, "UseFixedPivotsCheckBox")
        '
        'AddRowButton
        '
        Me.AddRowButton.BeginGroup = True
        Me.AddRowButton.Image = My.Resources.cells_row_add_32x32
        Me.AddRowButton.Name = "AddRowButton"
        Me.AddRowButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddRowButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddRowButton.SuperTooltip"), resources.GetString("AddRowButton.SuperTooltip1"), resources.GetString("AddRowButton.SuperTooltip2"), My.Resources.cells_row_add_32x32, CType(resources.GetObject("AddRowButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddRowButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.AddRowButton, "AddRowButton")
        '
        'RemoveRowButton
        '
        Me.RemoveRowButton.Image = My.Resources.cells_row_delete_32x32
        Me.RemoveRowButton.Name = "RemoveRowButton"
        Me.RemoveRowButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveRowButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RemoveRowButton.SuperTooltip"), resources.GetString("RemoveRowButton.SuperTooltip1"), resources.GetString("RemoveRowButton.SuperTooltip2"), My.Resources.cells_row_delete_32x32, CType(resources.GetObject("RemoveRowButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("RemoveRowButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.RemoveRowButton, "RemoveRowButton")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'FixedPivotSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FixedPivotSettings"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PivotGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents AddRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RemoveRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents XGridColumn As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents YGridColumn As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn3 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents UseFixedPivotsCheckBox As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
