<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportScenario
    Inherits Aegis.ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportScenario))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.tb_scenario_suffix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SelectionTree = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.tb_file_name = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SelectionTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-SYNOLOR3C0A4500D"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.tb_scenario_suffix)
        Me.PanelEx1.Controls.Add(Me.SelectionTree)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.tb_file_name)
        Me.PanelEx1.Controls.Add(Me.BrowseButton)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'tb_scenario_suffix
        '
        resources.ApplyResources(Me.tb_scenario_suffix, "tb_scenario_suffix")
        '
        '
        '
        Me.tb_scenario_suffix.Border.Class = "TextBoxBorder"
        Me.tb_scenario_suffix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tb_scenario_suffix.Name = "tb_scenario_suffix"
        Me.tb_scenario_suffix.PreventEnterBeep = True
        '
        'SelectionTree
        '
        Me.SelectionTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectionTree.AllowExternalDrop = False
        Me.SelectionTree.AllowSelectionOfAllRings = True
        Me.SelectionTree.AllowUserToResizeColumns = False
        Me.SelectionTree.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.SelectionTree, "SelectionTree")
        Me.SelectionTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SelectionTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectionTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectionTree.CellEdit = True
        Me.SelectionTree.CollapseNonActiveScenariosAndStopes = True
        Me.SelectionTree.ColumnsVisible = False
        Me.SelectionTree.DragDropEnabled = False
        Me.SelectionTree.DragDropNodeCopyEnabled = False
        Me.SelectionTree.GridColumnLineResizeEnabled = True
        Me.SelectionTree.GridLinesColor = System.Drawing.Color.White
        Me.SelectionTree.HotTracking = True
        Me.SelectionTree.IsMetric = True
        Me.SelectionTree.KeyboardSearchEnabled = False
        Me.SelectionTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-SYNOLOR3C0A4500D"
        Me.SelectionTree.MultiNodeDragCountVisible = False
        Me.SelectionTree.MultiNodeDragDropAllowed = False
        Me.SelectionTree.Name = "SelectionTree"
        Me.SelectionTree.NodesConnector = Me.NodeConnector1
        Me.SelectionTree.NodeStyle = Me.ElementStyle1
        Me.SelectionTree.PathSeparator = ";"
        Me.SelectionTree.ShowCheckBoxes = True
        Me.SelectionTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.SelectionTree.ShowHoleCount = False
        Me.SelectionTree.ShowRingCheckBoxes = False
        Me.SelectionTree.ShowRingSetCheckBoxes = False
        Me.SelectionTree.Styles.Add(Me.ElementStyle1)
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
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'tb_file_name
        '
        resources.ApplyResources(Me.tb_file_name, "tb_file_name")
        '
        '
        '
        Me.tb_file_name.Border.Class = "TextBoxBorder"
        Me.tb_file_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tb_file_name.Name = "tb_file_name"
        Me.tb_file_name.PreventEnterBeep = True
        Me.tb_file_name.ReadOnly = True
        '
        'BrowseButton
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.BrowseButton, "BrowseButton")
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ImportScenario
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportScenario"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.SelectionTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents tb_file_name As DevComponents.DotNetBar.Controls.TextBoxX

    Private WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Private WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents SelectionTree As Aegis.SelectableRingsStopesTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tb_scenario_suffix As DevComponents.DotNetBar.Controls.TextBoxX
End Class
