<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AbstractTreeBasedOptionsForm
    Inherits ChildFormSuperClass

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AbstractTreeBasedOptionsForm))
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.lable_title = New DevComponents.DotNetBar.LabelX()
        Me.bar_options = New DevComponents.DotNetBar.Bar()
        Me.btn_save_to_defaults = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_reset_to_defaults = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_delete_default_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx6.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx3.SuspendLayout()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bar_options, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'ComboItem1
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        'ComboItem2
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        'btn_ok
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        'btn_cancel
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        'PanelEx6
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx6.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx6.Controls.Add(Me.btn_cancel)
        Me.PanelEx6.Controls.Add(Me.btn_ok)
        Me.PanelEx6.Controls.Add(Me.PanelEx3)
        Me.PanelEx6.Controls.Add(Me.PanelEx7)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx6, "PanelEx6")
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx6.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        'SuperTabControl1
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Category = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Category")
        Me.SuperTabControl1.ControlBox.MenuBox.Description = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.SuperTabControl1.TabsVisible = False
        'PanelEx3
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx3.Controls.Add(Me.AdvTree1)
        Me.PanelEx3.Controls.Add(Me.lable_title)
        Me.PanelEx3.Controls.Add(Me.bar_options)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        'AdvTree1
        Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        Me.AdvTree1.BackgroundStyle.Class = "TreeBorderKey"
        Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree1.DragDropEnabled = False
        Me.AdvTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.AdvTree1, "AdvTree1")
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.NodesConnector = Me.NodeConnector1
        Me.AdvTree1.NodeStyle = Me.ElementStyle1
        Me.AdvTree1.PathSeparator = ";"
        Me.AdvTree1.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        Me.AdvTree1.Styles.Add(Me.ElementStyle1)
        'NodeConnector1
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        'ElementStyle1
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        'lable_title
        Me.lable_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lable_title, "lable_title")
        Me.lable_title.Name = "lable_title"
        Me.lable_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lable_title.WordWrap = True
        'bar_options
        Me.bar_options.AntiAlias = True
        Me.bar_options.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.bar_options, "bar_options")
        Me.bar_options.IsMaximized = False
        Me.bar_options.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_save_to_defaults, Me.btn_reset_to_defaults, Me.btn_delete_default_settings})
        Me.bar_options.Name = "bar_options"
        Me.bar_options.Stretch = True
        Me.bar_options.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.bar_options.TabStop = False
        'btn_save_to_defaults
        Me.btn_save_to_defaults.Image = Global.Aegis.My.Resources.Resources.save_16x16
        Me.btn_save_to_defaults.Name = "btn_save_to_defaults"
        resources.ApplyResources(Me.btn_save_to_defaults, "btn_save_to_defaults")
        'btn_reset_to_defaults
        Me.btn_reset_to_defaults.BeginGroup = True
        Me.btn_reset_to_defaults.Image = Global.Aegis.My.Resources.Resources.reload_rotate_16x16
        Me.btn_reset_to_defaults.Name = "btn_reset_to_defaults"
        resources.ApplyResources(Me.btn_reset_to_defaults, "btn_reset_to_defaults")
        'btn_delete_default_settings
        Me.btn_delete_default_settings.Image = Global.Aegis.My.Resources.Resources.trash_bin_16x16
        Me.btn_delete_default_settings.Name = "btn_delete_default_settings"
        resources.ApplyResources(Me.btn_delete_default_settings, "btn_delete_default_settings")
        'PanelEx7
        Me.PanelEx7.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx7, "PanelEx7")
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        'AbstractTreeBasedOptionsForm
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AbstractTreeBasedOptionsForm"
        Me.PanelEx6.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx3.ResumeLayout(False)
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bar_options, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents AdvTree1 As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents PanelEx7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Protected Friend WithEvents lable_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents bar_options As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_save_to_defaults As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_reset_to_defaults As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_delete_default_settings As DevComponents.DotNetBar.ButtonItem
End Class
