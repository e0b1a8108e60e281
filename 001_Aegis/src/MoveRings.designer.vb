<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoveRings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MoveRings))
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.DirectionComboBox = New CalteNor.EnumerationComboBox()
        Me.DistanceInputTextBox = New CalteNor.DoubleUnitInput3()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.SelectableRingObjectsTree = New Aegis.SelectableRingObjectsTree(Me.components)
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.CancelMoveButton = New DevComponents.DotNetBar.ButtonX()
        Me.ApplyButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        CType(Me.SelectableRingObjectsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.PanelEx2)
        Me.PanelEx3.Controls.Add(Me.SelectableRingObjectsTree)
        Me.PanelEx3.Controls.Add(Me.OkButton)
        Me.PanelEx3.Controls.Add(Me.CancelMoveButton)
        Me.PanelEx3.Controls.Add(Me.ApplyButton)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.DirectionComboBox)
        Me.PanelEx2.Controls.Add(Me.DistanceInputTextBox)
        Me.PanelEx2.Controls.Add(Me.LabelX3)
        Me.PanelEx2.Controls.Add(Me.LabelX2)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'DirectionComboBox
        '
        resources.ApplyResources(Me.DirectionComboBox, "DirectionComboBox")
        Me.DirectionComboBox.DisplayMember = "ToString"
        Me.DirectionComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DirectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DirectionComboBox.ExcludedEnums = Nothing
        Me.DirectionComboBox.FormattingEnabled = True
        Me.DirectionComboBox.Name = "DirectionComboBox"
        Me.DirectionComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'DistanceInputTextBox
        '
        Me.DistanceInputTextBox.BackColor = System.Drawing.Color.Transparent
        Me.DistanceInputTextBox.InitialValue = 0.0R
        Me.DistanceInputTextBox.IsInputReadOnly = False
        Me.DistanceInputTextBox.isNaNDisplayed = False
        resources.ApplyResources(Me.DistanceInputTextBox, "DistanceInputTextBox")
        Me.DistanceInputTextBox.MinBaseValue = 0.0R
        Me.DistanceInputTextBox.Name = "DistanceInputTextBox"
        Me.DistanceInputTextBox.PushButtonImage = CType(resources.GetObject("DistanceInputTextBox.PushButtonImage"), System.Drawing.Image)
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'SelectableRingObjectsTree
        '
        Me.SelectableRingObjectsTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectableRingObjectsTree.AllowExternalDrop = False
        Me.SelectableRingObjectsTree.AllowLockedRingSelection = False
        Me.SelectableRingObjectsTree.AllowSelectAssociatedWithBlast = False
        Me.SelectableRingObjectsTree.AllowSelectionOfAllRings = False
        Me.SelectableRingObjectsTree.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.SelectableRingObjectsTree, "SelectableRingObjectsTree")
        Me.SelectableRingObjectsTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SelectableRingObjectsTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectableRingObjectsTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectableRingObjectsTree.CellEdit = True
        Me.SelectableRingObjectsTree.CollapseNonActiveScenariosAndStopes = False
        Me.SelectableRingObjectsTree.DragDropEnabled = False
        Me.SelectableRingObjectsTree.DragDropNodeCopyEnabled = False
        Me.SelectableRingObjectsTree.GridColumnLineResizeEnabled = True
        Me.SelectableRingObjectsTree.GridLinesColor = System.Drawing.Color.White
        Me.SelectableRingObjectsTree.HideCheckBoxEmptyRings = False
        Me.SelectableRingObjectsTree.HotTracking = True
        Me.SelectableRingObjectsTree.IsMetric = True
        Me.SelectableRingObjectsTree.KeyboardSearchEnabled = False
        Me.SelectableRingObjectsTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-SYNOLOR87C30C1DD"
        Me.SelectableRingObjectsTree.MultiNodeDragCountVisible = False
        Me.SelectableRingObjectsTree.MultiNodeDragDropAllowed = False
        Me.SelectableRingObjectsTree.Name = "SelectableRingObjectsTree"
        Me.SelectableRingObjectsTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node2})
        Me.SelectableRingObjectsTree.NodesConnector = Me.NodeConnector2
        Me.SelectableRingObjectsTree.NodeStyle = Me.ElementStyle2
        Me.SelectableRingObjectsTree.PathSeparator = ";"
        Me.SelectableRingObjectsTree.ShowCheckBoxes = True
        Me.SelectableRingObjectsTree.ShowCheckBoxesWhenRingHasNoHoles = False
        Me.SelectableRingObjectsTree.ShowHoleCount = False
        Me.SelectableRingObjectsTree.ShowRingCheckBoxes = True
        Me.SelectableRingObjectsTree.ShowRingSetCheckBoxes = True
        Me.SelectableRingObjectsTree.ShowSlot = False
        Me.SelectableRingObjectsTree.Styles.Add(Me.ElementStyle2)
        '
        'Node2
        '
        Me.Node2.Expanded = True
        Me.Node2.Name = "Node2"
        resources.ApplyResources(Me.Node2, "Node2")
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'CancelMoveButton
        '
        Me.CancelMoveButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.CancelMoveButton, "CancelMoveButton")
        Me.CancelMoveButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CancelMoveButton.Name = "CancelMoveButton"
        Me.CancelMoveButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ApplyButton
        '
        Me.ApplyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ApplyButton, "ApplyButton")
        Me.ApplyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'MoveRings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MoveRings"
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.SelectableRingObjectsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents SelectableRingObjectsTree As Aegis.SelectableRingObjectsTree
    Private WithEvents Node2 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Private WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Private WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents CancelMoveButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents ApplyButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DistanceInputTextBox As CalteNor.DoubleUnitInput3
    Friend WithEvents DirectionComboBox As CalteNor.EnumerationComboBox
End Class
