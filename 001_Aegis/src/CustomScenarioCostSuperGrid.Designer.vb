<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomScenarioCostSuperGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomScenarioCostSuperGrid))
        Me.chb_item_cost = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chb_quantity = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chb_cost_item = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chb_group = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.chb_blast = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cmb_level_of_detail = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CostedItemSuperGrid1 = New ScenarioCostsSuperGrid()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chb_item_cost
        '
        resources.ApplyResources(Me.chb_item_cost, "chb_item_cost")
        '
        '
        '
        Me.chb_item_cost.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_item_cost.Checked = True
        Me.chb_item_cost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_item_cost.CheckValue = "Y"
        Me.chb_item_cost.Name = "chb_item_cost"
        Me.chb_item_cost.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chb_quantity
        '
        resources.ApplyResources(Me.chb_quantity, "chb_quantity")
        '
        '
        '
        Me.chb_quantity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_quantity.Checked = True
        Me.chb_quantity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_quantity.CheckValue = "Y"
        Me.chb_quantity.Name = "chb_quantity"
        Me.chb_quantity.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chb_cost_item
        '
        resources.ApplyResources(Me.chb_cost_item, "chb_cost_item")
        '
        '
        '
        Me.chb_cost_item.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_cost_item.Checked = True
        Me.chb_cost_item.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_cost_item.CheckValue = "Y"
        Me.chb_cost_item.Name = "chb_cost_item"
        Me.chb_cost_item.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chb_group
        '
        resources.ApplyResources(Me.chb_group, "chb_group")
        '
        '
        '
        Me.chb_group.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_group.Checked = True
        Me.chb_group.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_group.CheckValue = "Y"
        Me.chb_group.Name = "chb_group"
        Me.chb_group.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Controls.Add(Me.CostedItemSuperGrid1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.chb_cost_item)
        Me.GroupPanel1.Controls.Add(Me.chb_quantity)
        Me.GroupPanel1.Controls.Add(Me.chb_item_cost)
        Me.GroupPanel1.Controls.Add(Me.chb_group)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 1
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'GroupPanel2
        '
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.chb_blast)
        Me.GroupPanel2.Controls.Add(Me.LabelX1)
        Me.GroupPanel2.Controls.Add(Me.cmb_level_of_detail)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.Name = "GroupPanel2"
        '
        '
        '
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 1
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'chb_blast
        '
        resources.ApplyResources(Me.chb_blast, "chb_blast")
        '
        '
        '
        Me.chb_blast.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_blast.Checked = True
        Me.chb_blast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_blast.CheckValue = "Y"
        Me.chb_blast.Name = "chb_blast"
        Me.chb_blast.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'cmb_level_of_detail
        '
        Me.cmb_level_of_detail.DisplayMember = "Text"
        Me.cmb_level_of_detail.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmb_level_of_detail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_level_of_detail.FormattingEnabled = True
        resources.ApplyResources(Me.cmb_level_of_detail, "cmb_level_of_detail")
        Me.cmb_level_of_detail.Name = "cmb_level_of_detail"
        Me.cmb_level_of_detail.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CostedItemSuperGrid1
        '
        Me.CostedItemSuperGrid1.AggregateColumns = Nothing
        resources.ApplyResources(Me.CostedItemSuperGrid1, "CostedItemSuperGrid1")
        Me.CostedItemSuperGrid1.CostModelAppliedToScenario = Nothing
        Me.CostedItemSuperGrid1.FilterFunction = Nothing
        Me.CostedItemSuperGrid1.Name = "CostedItemSuperGrid1"
        '
        'CustomScenarioCostSuperGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "CustomScenarioCostSuperGrid"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CostedItemSuperGrid1 As Aegis.ScenarioCostsSuperGrid
    Friend WithEvents chb_item_cost As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chb_quantity As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chb_cost_item As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chb_group As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents chb_blast As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmb_level_of_detail As DevComponents.DotNetBar.Controls.ComboBoxEx

End Class
