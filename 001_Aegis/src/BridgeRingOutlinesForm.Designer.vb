Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.TabStrip
Imports CalteNor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BridgeRingOutlinesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BridgeRingOutlinesForm))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_apply = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_select_rings = New DevComponents.DotNetBar.PanelEx()
        Me.DisplayRingsTree = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.panel_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.BridgeRingOutlinesControl1 = New Aegis.BridgeRingOutlinesControl()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Node3 = New DevComponents.AdvTree.Node()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.panel_select_rings.SuspendLayout()
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_parameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_increase_digits, Me.btn_decrease_digits})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectorsChecked = False
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btn_apply)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'btn_apply
        '
        Me.btn_apply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_apply, "btn_apply")
        Me.btn_apply.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_apply.Name = "btn_apply"
        Me.btn_apply.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.panel_select_rings)
        Me.PanelEx3.Controls.Add(Me.panel_parameters)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'panel_select_rings
        '
        Me.panel_select_rings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_select_rings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_select_rings.Controls.Add(Me.DisplayRingsTree)
        Me.panel_select_rings.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_select_rings, "panel_select_rings")
        Me.panel_select_rings.Name = "panel_select_rings"
        Me.panel_select_rings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_select_rings.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.panel_select_rings.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.panel_select_rings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_select_rings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.panel_select_rings.Style.GradientAngle = 90
        '
        'DisplayRingsTree
        '
        Me.DisplayRingsTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.DisplayRingsTree.AllowDuplicateSelection = True
        Me.DisplayRingsTree.AllowExternalDrop = False
        Me.DisplayRingsTree.AllowLockedRingSelection = False
        Me.DisplayRingsTree.AllowSelectAssociatedWithBlast = False
        Me.DisplayRingsTree.AllowSelectionOfAllRings = False
        Me.DisplayRingsTree.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.DisplayRingsTree, "DisplayRingsTree")
        Me.DisplayRingsTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.DisplayRingsTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.DisplayRingsTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DisplayRingsTree.CellEdit = True
        Me.DisplayRingsTree.CollapseNonActiveScenariosAndStopes = False
        Me.DisplayRingsTree.DragDropEnabled = False
        Me.DisplayRingsTree.DragDropNodeCopyEnabled = False
        Me.DisplayRingsTree.GridColumnLineResizeEnabled = True
        Me.DisplayRingsTree.GridLinesColor = System.Drawing.Color.White
        Me.DisplayRingsTree.HotTracking = True
        Me.DisplayRingsTree.IsMetric = True
        Me.DisplayRingsTree.KeyboardSearchEnabled = False
        Me.DisplayRingsTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DisplayRingsTree.MarkEditedRings = True
        Me.DisplayRingsTree.MarkRingsInBlast = True
        Me.DisplayRingsTree.MultiNodeDragCountVisible = False
        Me.DisplayRingsTree.MultiNodeDragDropAllowed = False
        Me.DisplayRingsTree.Name = "DisplayRingsTree"
        Me.DisplayRingsTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.DisplayRingsTree.NodesConnector = Me.NodeConnector1
        Me.DisplayRingsTree.NodeStyle = Me.ElementStyle1
        Me.DisplayRingsTree.PathSeparator = ";"
        Me.DisplayRingsTree.ShowCheckBoxes = True
        Me.DisplayRingsTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.DisplayRingsTree.ShowHoleCount = True
        Me.DisplayRingsTree.ShowRingCheckBoxes = True
        Me.DisplayRingsTree.ShowRingSetCheckBoxes = True
        Me.DisplayRingsTree.Styles.Add(Me.ElementStyle1)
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
        'panel_parameters
        '
        resources.ApplyResources(Me.panel_parameters, "panel_parameters")
        Me.panel_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_parameters.Controls.Add(Me.BridgeRingOutlinesControl1)
        Me.panel_parameters.Controls.Add(Me.LabelX1)
        Me.panel_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_parameters.Name = "panel_parameters"
        Me.panel_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_parameters.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.panel_parameters.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.panel_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_parameters.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.panel_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.panel_parameters.Style.GradientAngle = 90
        '
        'BridgeRingOutlinesControl1
        '
        resources.ApplyResources(Me.BridgeRingOutlinesControl1, "BridgeRingOutlinesControl1")
        Me.BridgeRingOutlinesControl1.Controller = Nothing
        Me.BridgeRingOutlinesControl1.IsProjectMetric = True
        Me.BridgeRingOutlinesControl1.Name = "BridgeRingOutlinesControl1"
        Me.BridgeRingOutlinesControl1.ShowGroupName = False
        Me.BridgeRingOutlinesControl1.Units = CType(UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.DUT_INVALID, UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingBottom = 5
        Me.LabelX1.PaddingLeft = 18
        Me.LabelX1.PaddingRight = 20
        Me.LabelX1.PaddingTop = 15
        '
        'Node3
        '
        Me.Node3.Expanded = True
        Me.Node3.Name = "Node3"
        resources.ApplyResources(Me.Node3, "Node3")
        '
        'BridgeRingOutlinesForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx3)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.Bar1)
        Me.HelpButton = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BridgeRingOutlinesForm"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.panel_select_rings.ResumeLayout(False)
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_parameters.ResumeLayout(False)
        Me.panel_parameters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Bar1 As Bar
    Friend WithEvents btn_options As SmallSettingsMenuButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents PanelEx1 As PanelEx
    Friend WithEvents btn_cancel As ButtonX
    Friend WithEvents btn_ok As ButtonX
    Friend WithEvents PanelEx3 As PanelEx
    Friend WithEvents panel_select_rings As PanelEx
    Friend WithEvents DisplayRingsTree As SelectableRingsStopesTree
    Friend WithEvents Node1 As Node
    Friend WithEvents NodeConnector1 As NodeConnector
    Friend WithEvents ElementStyle1 As ElementStyle
    Friend WithEvents panel_parameters As PanelEx
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents Node3 As Node
    Friend WithEvents BridgeRingOutlinesControl1 As BridgeRingOutlinesControl
    Friend WithEvents btn_apply As ButtonX
End Class
