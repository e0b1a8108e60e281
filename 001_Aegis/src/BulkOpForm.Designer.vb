Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BulkOpForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BulkOpForm))
        Me.SelectableRingObjects = New SelectableRingObjectsTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_displaySettings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_collapse = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.btnOk = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnApply = New DevComponents.DotNetBar.ButtonX()
        Me.parameterGroup = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.NotificationLabel1 = New NotificationLabel()
        Me.cmbSelectOp = New CalteNor.EnumerationComboBox()
        CType(Me.SelectableRingObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.parameterGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectableRingObjects
        '
        Me.SelectableRingObjects.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectableRingObjects.AllowExternalDrop = False
        Me.SelectableRingObjects.AllowLockedRingSelection = False
        Me.SelectableRingObjects.AllowSelectAssociatedWithBlast = False
        Me.SelectableRingObjects.AllowSelectionOfAllRings = False
        Me.SelectableRingObjects.AlternateRowColor = System.Drawing.Color.Snow
        Me.SelectableRingObjects.BackColor = System.Drawing.SystemColors.Window
        Me.SelectableRingObjects.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectableRingObjects.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectableRingObjects.CellEdit = True
        Me.SelectableRingObjects.CollapseNonActiveScenariosAndStopes = False
        resources.ApplyResources(Me.SelectableRingObjects, "SelectableRingObjects")
        Me.SelectableRingObjects.DragDropEnabled = False
        Me.SelectableRingObjects.DragDropNodeCopyEnabled = False
        Me.SelectableRingObjects.GridColumnLineResizeEnabled = True
        Me.SelectableRingObjects.GridLinesColor = System.Drawing.Color.White
        Me.SelectableRingObjects.HideCheckBoxEmptyRings = False
        Me.SelectableRingObjects.HotTracking = True
        Me.SelectableRingObjects.IsMetric = True
        Me.SelectableRingObjects.KeyboardSearchEnabled = False
        Me.SelectableRingObjects.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SelectableRingObjects.MultiNodeDragCountVisible = False
        Me.SelectableRingObjects.MultiNodeDragDropAllowed = False
        Me.SelectableRingObjects.Name = "SelectableRingObjects"
        Me.SelectableRingObjects.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.SelectableRingObjects.NodesConnector = Me.NodeConnector1
        Me.SelectableRingObjects.NodeStyle = Me.ElementStyle1
        Me.SelectableRingObjects.PathSeparator = ";"
        Me.SelectableRingObjects.ShowCheckBoxes = True
        Me.SelectableRingObjects.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.SelectableRingObjects.ShowHoleCount = False
        Me.SelectableRingObjects.ShowRingCheckBoxes = True
        Me.SelectableRingObjects.ShowRingSetCheckBoxes = True
        Me.SelectableRingObjects.ShowSlot = False
        Me.SelectableRingObjects.Styles.Add(Me.ElementStyle1)
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        resources.ApplyResources(Me.Node1, "Node1")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PanelEx2)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.btnOk)
        Me.PanelEx1.Controls.Add(Me.btnCancel)
        Me.PanelEx1.Controls.Add(Me.btnApply)
        Me.PanelEx1.Controls.Add(Me.parameterGroup)
        Me.PanelEx1.Controls.Add(Me.cmbSelectOp)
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
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.SelectableRingObjects)
        Me.PanelEx2.Controls.Add(Me.Bar1)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_displaySettings, Me.btn_collapse})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_displaySettings
        '
        Me.btn_displaySettings.Image = My.Resources.settings_options_16x16
        Me.btn_displaySettings.Name = "btn_displaySettings"
        resources.ApplyResources(Me.btn_displaySettings, "btn_displaySettings")
        '
        'btn_collapse
        '
        Me.btn_collapse.BeginGroup = True
        Me.btn_collapse.Image = My.Resources.tree_16x16
        Me.btn_collapse.Name = "btn_collapse"
        resources.ApplyResources(Me.btn_collapse, "btn_collapse")
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'btnOk
        '
        Me.btnOk.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btnApply
        '
        Me.btnApply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'parameterGroup
        '
        resources.ApplyResources(Me.parameterGroup, "parameterGroup")
        Me.parameterGroup.CanvasColor = System.Drawing.SystemColors.Control
        Me.parameterGroup.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.parameterGroup.Controls.Add(Me.NotificationLabel1)
        Me.parameterGroup.DisabledBackColor = System.Drawing.Color.Empty
        Me.parameterGroup.DrawTitleBox = False
        Me.parameterGroup.Name = "parameterGroup"
        Me.parameterGroup.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.parameterGroup.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.parameterGroup.Style.BackColorGradientAngle = 90
        Me.parameterGroup.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.parameterGroup.Style.BorderBottomWidth = 1
        Me.parameterGroup.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.parameterGroup.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.parameterGroup.Style.BorderLeftWidth = 1
        Me.parameterGroup.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.parameterGroup.Style.BorderRightWidth = 1
        Me.parameterGroup.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.parameterGroup.Style.BorderTopWidth = 1
        Me.parameterGroup.Style.CornerDiameter = 4
        Me.parameterGroup.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.parameterGroup.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.parameterGroup.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.parameterGroup.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.parameterGroup.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'NotificationLabel1
        '
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.NotificationLabel1.Image = NotificationLabel.ImageType.Information
        Me.NotificationLabel1.ImageSizing = NotificationLabel.ImageSize.Small
        Me.NotificationLabel1.ImageTextSpacing = 10
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'cmbSelectOp
        '
        Me.cmbSelectOp.DisplayMember = "Text"
        Me.cmbSelectOp.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSelectOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectOp.ExcludedEnums = Nothing
        Me.cmbSelectOp.FormattingEnabled = True
        resources.ApplyResources(Me.cmbSelectOp, "cmbSelectOp")
        Me.cmbSelectOp.Name = "cmbSelectOp"
        Me.cmbSelectOp.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'BulkOpForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BulkOpForm"
        CType(Me.SelectableRingObjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.parameterGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SelectableRingObjects As SelectableRingObjectsTree
    Friend WithEvents Node1 As Node
    Friend WithEvents NodeConnector1 As NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cmbSelectOp As CalteNor.EnumerationComboBox
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOk As DevComponents.DotNetBar.ButtonX
    Friend WithEvents parameterGroup As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents btnApply As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_collapse As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_displaySettings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents NotificationLabel1 As NotificationLabel
End Class
