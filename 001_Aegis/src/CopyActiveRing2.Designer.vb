<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyActiveRing2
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyActiveRing2))
    Me.ScenariosTree = New Aegis.SelectableRingsStopesTree(Me.components)
    Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
    Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
    Me.ButtonsPanel = New DevComponents.DotNetBar.PanelEx()
    Me.PreserveHolesCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
    Me.AdjustCollarsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
    Me.OKButton = New DevComponents.DotNetBar.ButtonX()
    Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
    CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ButtonsPanel.SuspendLayout()
    Me.SuspendLayout()
    '
    'ScenariosTree
    '
    resources.ApplyResources(Me.ScenariosTree, "ScenariosTree")
    Me.ScenariosTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
    Me.ScenariosTree.AllowExternalDrop = False
    Me.ScenariosTree.AllowSelectionOfAllRings = False
    Me.ScenariosTree.AlternateRowColor = System.Drawing.Color.Snow
    Me.ScenariosTree.BackColor = System.Drawing.SystemColors.Window
    Me.ScenariosTree.BackgroundStyle.Class = "TreeBorderKey"
    Me.ScenariosTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.ScenariosTree.CellEdit = True
    Me.ScenariosTree.CollapseNonActiveScenariosAndStopes = False
    Me.ScenariosTree.DragDropEnabled = False
    Me.ScenariosTree.DragDropNodeCopyEnabled = False
    Me.ScenariosTree.GridColumnLineResizeEnabled = True
    Me.ScenariosTree.GridLinesColor = System.Drawing.Color.White
    Me.ScenariosTree.HotTracking = True
    Me.ScenariosTree.IsMetric = True
    Me.ScenariosTree.KeyboardSearchEnabled = False
    Me.ScenariosTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
    Me.ScenariosTree.MultiNodeDragCountVisible = False
    Me.ScenariosTree.MultiNodeDragDropAllowed = False
    Me.ScenariosTree.Name = "ScenariosTree"
    Me.ScenariosTree.NodesConnector = Me.NodeConnector1
    Me.ScenariosTree.NodeStyle = Me.ElementStyle1
    Me.ScenariosTree.PathSeparator = ";"
    Me.ScenariosTree.ShowCheckBoxes = True
    Me.ScenariosTree.ShowHoleCount = False
    Me.ScenariosTree.Styles.Add(Me.ElementStyle1)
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
    'ButtonsPanel
    '
    resources.ApplyResources(Me.ButtonsPanel, "ButtonsPanel")
    Me.ButtonsPanel.CanvasColor = System.Drawing.SystemColors.Control
    Me.ButtonsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.ButtonsPanel.Controls.Add(Me.PreserveHolesCheckBox)
    Me.ButtonsPanel.Controls.Add(Me.AdjustCollarsCheckBox)
    Me.ButtonsPanel.Controls.Add(Me.OKButton)
    Me.ButtonsPanel.Controls.Add(Me.ScenariosTree)
    Me.ButtonsPanel.Controls.Add(Me.Cancel_Button)
    Me.ButtonsPanel.DisabledBackColor = System.Drawing.Color.Empty
    Me.ButtonsPanel.Name = "ButtonsPanel"
    Me.ButtonsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.ButtonsPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.ButtonsPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.ButtonsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
    Me.ButtonsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.ButtonsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.ButtonsPanel.Style.GradientAngle = 90
    '
    'PreserveHolesCheckBox
    '
    resources.ApplyResources(Me.PreserveHolesCheckBox, "PreserveHolesCheckBox")
    '
    '
    '
    Me.PreserveHolesCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.PreserveHolesCheckBox.Name = "PreserveHolesCheckBox"
    Me.PreserveHolesCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    '
    'AdjustCollarsCheckBox
    '
    resources.ApplyResources(Me.AdjustCollarsCheckBox, "AdjustCollarsCheckBox")
    '
    '
    '
    Me.AdjustCollarsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.AdjustCollarsCheckBox.Name = "AdjustCollarsCheckBox"
    Me.AdjustCollarsCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    '
    'OKButton
    '
    resources.ApplyResources(Me.OKButton, "OKButton")
    Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
    Me.OKButton.Name = "OKButton"
    Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    '
    'Cancel_Button
    '
    resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
    Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    '
    'CopyActiveRing2
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.ButtonsPanel)
    Me.HelpButton = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "CopyActiveRing2"
    CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ButtonsPanel.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ScenariosTree As SelectableRingsStopesTree
  Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
  Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
  Friend WithEvents ButtonsPanel As DevComponents.DotNetBar.PanelEx
  Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
  Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
  Friend WithEvents PreserveHolesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
  Friend WithEvents AdjustCollarsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
