Namespace DBAdmin.Mine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MineForm4
    Inherits ChildFormSuperClass

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MineForm4))
        Me.ContactContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMS_AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CMS_DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocationContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LMS_AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LMS_DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.MineLocationGrid = New Stroma.Grid.GridControl()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.MineContactGrid = New Stroma.Grid.GridControl()
        Me.MineNameTextbox = New CalteNor.Common.BindingComponents.NullStringTextbox(Me.components)
        Me.MineIDTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.DialogGradientPanel = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.ContactContextMenuStrip.SuspendLayout()
        Me.LocationContextMenuStrip.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        Me.DialogGradientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContactContextMenuStrip
        '
        resources.ApplyResources(Me.ContactContextMenuStrip, "ContactContextMenuStrip")
        Me.ContactContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMS_AddToolStripMenuItem, Me.ToolStripMenuItem2, Me.CMS_DeleteToolStripMenuItem})
        Me.ContactContextMenuStrip.Name = "ContactContextMenuStrip"
        '
        'CMS_AddToolStripMenuItem
        '
        resources.ApplyResources(Me.CMS_AddToolStripMenuItem, "CMS_AddToolStripMenuItem")
        Me.CMS_AddToolStripMenuItem.Name = "CMS_AddToolStripMenuItem"
        '
        'ToolStripMenuItem2
        '
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'CMS_DeleteToolStripMenuItem
        '
        resources.ApplyResources(Me.CMS_DeleteToolStripMenuItem, "CMS_DeleteToolStripMenuItem")
        Me.CMS_DeleteToolStripMenuItem.Name = "CMS_DeleteToolStripMenuItem"
        '
        'LocationContextMenuStrip
        '
        resources.ApplyResources(Me.LocationContextMenuStrip, "LocationContextMenuStrip")
        Me.LocationContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LMS_AddToolStripMenuItem, Me.ToolStripMenuItem1, Me.LMS_DeleteToolStripMenuItem})
        Me.LocationContextMenuStrip.Name = "LocationContextMenuStrip"
        '
        'LMS_AddToolStripMenuItem
        '
        resources.ApplyResources(Me.LMS_AddToolStripMenuItem, "LMS_AddToolStripMenuItem")
        Me.LMS_AddToolStripMenuItem.Name = "LMS_AddToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'LMS_DeleteToolStripMenuItem
        '
        resources.ApplyResources(Me.LMS_DeleteToolStripMenuItem, "LMS_DeleteToolStripMenuItem")
        Me.LMS_DeleteToolStripMenuItem.Name = "LMS_DeleteToolStripMenuItem"
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PictureBox1)
        Me.PanelEx1.Controls.Add(Me.Label12)
        Me.PanelEx1.Controls.Add(Me.MineLocationGrid)
        Me.PanelEx1.Controls.Add(Me.Label1)
        Me.PanelEx1.Controls.Add(Me.MineContactGrid)
        Me.PanelEx1.Controls.Add(Me.MineNameTextbox)
        Me.PanelEx1.Controls.Add(Me.MineIDTextBox)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.mine_database_48x48
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        '
        'MineLocationGrid
        '
        resources.ApplyResources(Me.MineLocationGrid, "MineLocationGrid")
        Me.MineLocationGrid.AllowEdit = True
        Me.MineLocationGrid.AllowMultipleSelection = True
        Me.MineLocationGrid.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.MineLocationGrid.ContextMenuStrip = Me.LocationContextMenuStrip
        Me.MineLocationGrid.DataSource = Nothing
        Me.MineLocationGrid.DefaultRowHeight = 0
        Me.MineLocationGrid.DisplayBaseUnits = False
        Me.MineLocationGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
        Me.MineLocationGrid.GridTitle = Nothing
        Me.MineLocationGrid.HScrollOffset = 0
        Me.MineLocationGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.MineLocationGrid.Name = "MineLocationGrid"
        Me.MineLocationGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.MineLocationGrid.ShowCheckBoxes = False
        Me.MineLocationGrid.ShowColumnHeaders = True
        Me.MineLocationGrid.ShowRowHeaders = False
        Me.MineLocationGrid.VScrollOffset = 0
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Name = "Label1"
        '
        'MineContactGrid
        '
        resources.ApplyResources(Me.MineContactGrid, "MineContactGrid")
        Me.MineContactGrid.AllowEdit = True
        Me.MineContactGrid.AllowMultipleSelection = True
        Me.MineContactGrid.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.MineContactGrid.ContextMenuStrip = Me.ContactContextMenuStrip
        Me.MineContactGrid.DataSource = Nothing
        Me.MineContactGrid.DefaultRowHeight = 0
        Me.MineContactGrid.DisplayBaseUnits = False
        Me.MineContactGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
        Me.MineContactGrid.GridTitle = Nothing
        Me.MineContactGrid.HScrollOffset = 0
        Me.MineContactGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.MineContactGrid.Name = "MineContactGrid"
        Me.MineContactGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.MineContactGrid.ShowCheckBoxes = False
        Me.MineContactGrid.ShowColumnHeaders = True
        Me.MineContactGrid.ShowRowHeaders = False
        Me.MineContactGrid.VScrollOffset = 0
        '
        'MineNameTextbox
        '
        resources.ApplyResources(Me.MineNameTextbox, "MineNameTextbox")
        Me.MineNameTextbox.AllowNullStrings = True
        Me.MineNameTextbox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MineNameTextbox.KeyPressEventHandler = Nothing
        Me.MineNameTextbox.Name = "MineNameTextbox"
        Me.MineNameTextbox.PasteEventHandler = Nothing
        Me.MineNameTextbox.ValidatingEventHandler = Nothing
        '
        'MineIDTextBox
        '
        resources.ApplyResources(Me.MineIDTextBox, "MineIDTextBox")
        Me.MineIDTextBox.IntegerValue = 0
        Me.MineIDTextBox.KeyPressEventHandler = Nothing
        Me.MineIDTextBox.MaximumValue = Integer.MaxValue
        Me.MineIDTextBox.MinimumValue = Integer.MinValue
        Me.MineIDTextBox.Name = "MineIDTextBox"
        Me.MineIDTextBox.PasteEventHandler = Nothing
        Me.MineIDTextBox.ReadOnly = True
        Me.MineIDTextBox.TabStop = False
        Me.MineIDTextBox.ValidatingEventHandler = Nothing
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.Controls.Add(Me.DialogGradientPanel)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'DialogGradientPanel
        '
        resources.ApplyResources(Me.DialogGradientPanel, "DialogGradientPanel")
        Me.DialogGradientPanel.Controls.Add(Me.Cancel_Button)
        Me.DialogGradientPanel.Controls.Add(Me.OkButton)
        Me.DialogGradientPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.DialogGradientPanel.Name = "DialogGradientPanel"
        Me.DialogGradientPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.DialogGradientPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.DialogGradientPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.DialogGradientPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.Name = "OkButton"
        '
        'MineForm4
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.Name = "MineForm4"
        Me.ContactContextMenuStrip.ResumeLayout(False)
        Me.LocationContextMenuStrip.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        Me.DialogGradientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LocationContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContactContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMS_AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMS_DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LMS_AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LMS_DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MineLocationGrid As Stroma.Grid.GridControl
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MineContactGrid As Stroma.Grid.GridControl
    Friend WithEvents MineNameTextbox As CalteNor.Common.BindingComponents.NullStringTextbox
    Friend WithEvents MineIDTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DialogGradientPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
