Namespace Lansaren.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportSelectRingsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents DisplayRingsTree As SelectableRingsStopesTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportSelectRingsControl))
        Me.SiteCombobox = New CalteNor.ComboBoxWithRequiredInput()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ReportComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SiteComboBoxPanel = New DevComponents.DotNetBar.PanelEx()
        Me.ReportComboBoxPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.RingTreePanel = New DevComponents.DotNetBar.PanelEx()
        Me.DisplayRingsTree = New SelectableRingsStopesTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.NoSitesAvailablePanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.SelectAllCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SiteComboBoxPanel.SuspendLayout()
        Me.ReportComboBoxPanel.SuspendLayout()
        Me.RingTreePanel.SuspendLayout()
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NoSitesAvailablePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SiteCombobox
        '
        resources.ApplyResources(Me.SiteCombobox, "SiteCombobox")
        Me.SiteCombobox.DisplayMember = "Text"
        Me.SiteCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SiteCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SiteCombobox.FormattingEnabled = True
        Me.SiteCombobox.Name = "SiteCombobox"
        Me.SiteCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SiteCombobox.UseCustomBackColor = True
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'ReportComboBox
        '
        resources.ApplyResources(Me.ReportComboBox, "ReportComboBox")
        Me.ReportComboBox.DisplayMember = "Text"
        Me.ReportComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ReportComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportComboBox.FormattingEnabled = True
        Me.ReportComboBox.Name = "ReportComboBox"
        Me.ReportComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'SiteComboBoxPanel
        '
        Me.SiteComboBoxPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.SiteComboBoxPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SiteComboBoxPanel.Controls.Add(Me.SiteCombobox)
        Me.SiteComboBoxPanel.Controls.Add(Me.LabelX3)
        Me.SiteComboBoxPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.SiteComboBoxPanel, "SiteComboBoxPanel")
        Me.SiteComboBoxPanel.Name = "SiteComboBoxPanel"
        Me.SiteComboBoxPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.SiteComboBoxPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.SiteComboBoxPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.SiteComboBoxPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SiteComboBoxPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SiteComboBoxPanel.Style.GradientAngle = 90
        '
        'ReportComboBoxPanel
        '
        Me.ReportComboBoxPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ReportComboBoxPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ReportComboBoxPanel.Controls.Add(Me.LabelX2)
        Me.ReportComboBoxPanel.Controls.Add(Me.LabelX1)
        Me.ReportComboBoxPanel.Controls.Add(Me.ReportComboBox)
        Me.ReportComboBoxPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.ReportComboBoxPanel, "ReportComboBoxPanel")
        Me.ReportComboBoxPanel.Name = "ReportComboBoxPanel"
        Me.ReportComboBoxPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ReportComboBoxPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ReportComboBoxPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ReportComboBoxPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ReportComboBoxPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ReportComboBoxPanel.Style.GradientAngle = 90
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Gray
        Me.LabelX2.Name = "LabelX2"
        '
        'RingTreePanel
        '
        Me.RingTreePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.RingTreePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RingTreePanel.Controls.Add(Me.SelectAllCheckBox)
        Me.RingTreePanel.Controls.Add(Me.DisplayRingsTree)
        Me.RingTreePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.RingTreePanel, "RingTreePanel")
        Me.RingTreePanel.Name = "RingTreePanel"
        Me.RingTreePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RingTreePanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.RingTreePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.RingTreePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RingTreePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RingTreePanel.Style.GradientAngle = 90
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
        Me.DisplayRingsTree.LicenseKey = "00000000-0000-0000-0000-000000000000"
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
        Me.DisplayRingsTree.ShowHoleCount = False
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
        'NoSitesAvailablePanel
        '
        Me.NoSitesAvailablePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.NoSitesAvailablePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.NoSitesAvailablePanel.Controls.Add(Me.LabelX5)
        Me.NoSitesAvailablePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.NoSitesAvailablePanel, "NoSitesAvailablePanel")
        Me.NoSitesAvailablePanel.Name = "NoSitesAvailablePanel"
        Me.NoSitesAvailablePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NoSitesAvailablePanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.NoSitesAvailablePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.NoSitesAvailablePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NoSitesAvailablePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.NoSitesAvailablePanel.Style.GradientAngle = 90
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.Color.Gray
        Me.LabelX5.Name = "LabelX5"
        '
        'SelectAllCheckBox
        '
        Me.SelectAllCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.SelectAllCheckBox, "SelectAllCheckBox")
        Me.SelectAllCheckBox.Name = "SelectAllCheckBox"
        Me.SelectAllCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'ExportSelectRingsControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RingTreePanel)
        Me.Controls.Add(Me.ReportComboBoxPanel)
        Me.Controls.Add(Me.NoSitesAvailablePanel)
        Me.Controls.Add(Me.SiteComboBoxPanel)
        Me.Name = "ExportSelectRingsControl"
        Me.SiteComboBoxPanel.ResumeLayout(False)
        Me.ReportComboBoxPanel.ResumeLayout(False)
        Me.RingTreePanel.ResumeLayout(False)
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NoSitesAvailablePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SiteCombobox As CalteNor.ComboBoxWithRequiredInput
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReportComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SiteComboBoxPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ReportComboBoxPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RingTreePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NoSitesAvailablePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SelectAllCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
End Namespace
