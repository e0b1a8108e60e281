<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostModelTree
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostModelTree))
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.Aegis_Element_Style = New DevComponents.DotNetBar.ElementStyle()
        Me.Aegis_MouseOver_Style = New DevComponents.DotNetBar.ElementStyle()
        Me.Aegis_Selected_Style = New DevComponents.DotNetBar.ElementStyle()
        Me.costModelsNode = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AdvTree1
        '
        resources.ApplyResources(Me.AdvTree1, "AdvTree1")
        Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.AdvTree1.BackgroundStyle.Class = "TreeBorderKey"
        Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree1.CellStyleDefault = Me.Aegis_Element_Style
        Me.AdvTree1.CellStyleMouseOver = Me.Aegis_MouseOver_Style
        Me.AdvTree1.CellStyleSelected = Me.Aegis_Selected_Style
        Me.AdvTree1.DisplayRootNode = Me.costModelsNode
        Me.AdvTree1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.costModelsNode})
        Me.AdvTree1.NodesConnector = Me.NodeConnector1
        Me.AdvTree1.PathSeparator = ";"
        Me.AdvTree1.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.HighlightCells
        Me.AdvTree1.Styles.Add(Me.Aegis_Selected_Style)
        Me.AdvTree1.Styles.Add(Me.Aegis_Element_Style)
        Me.AdvTree1.Styles.Add(Me.Aegis_MouseOver_Style)
        '
        'Aegis_Element_Style
        '
        Me.Aegis_Element_Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Aegis_Element_Style.Name = "Aegis_Element_Style"
        Me.Aegis_Element_Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        '
        'Aegis_MouseOver_Style
        '
        Me.Aegis_MouseOver_Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ButtonPressedBorder
        Me.Aegis_MouseOver_Style.BackColorGradientAngle = 90
        Me.Aegis_MouseOver_Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ButtonPressedBorder
        Me.Aegis_MouseOver_Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Aegis_MouseOver_Style.Name = "Aegis_MouseOver_Style"
        Me.Aegis_MouseOver_Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        '
        'Aegis_Selected_Style
        '
        Me.Aegis_Selected_Style.BackColor = System.Drawing.Color.LightBlue
        Me.Aegis_Selected_Style.BackColor2 = System.Drawing.Color.LightBlue
        Me.Aegis_Selected_Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Aegis_Selected_Style.Name = "Aegis_Selected_Style"
        Me.Aegis_Selected_Style.PaddingBottom = 2
        Me.Aegis_Selected_Style.PaddingLeft = 2
        Me.Aegis_Selected_Style.PaddingRight = 2
        Me.Aegis_Selected_Style.PaddingTop = 2
        Me.Aegis_Selected_Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        '
        'costModelsNode
        '
        Me.costModelsNode.Editable = False
        Me.costModelsNode.Expanded = True
        Me.costModelsNode.FullRowBackground = True
        Me.costModelsNode.Image = My.Resources.cost_models_16x16
        Me.costModelsNode.Name = "costModelsNode"
        Me.costModelsNode.Style = Me.Aegis_Element_Style
        Me.costModelsNode.StyleExpanded = Me.Aegis_Element_Style
        Me.costModelsNode.StyleMouseOver = Me.Aegis_MouseOver_Style
        Me.costModelsNode.StyleSelected = Me.Aegis_Selected_Style
        Me.costModelsNode.TagString = ""
        resources.ApplyResources(Me.costModelsNode, "costModelsNode")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'CostModelTree
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AdvTree1)
        Me.Name = "CostModelTree"
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AdvTree1 As DevComponents.AdvTree.AdvTree
    Friend WithEvents Aegis_Element_Style As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents Aegis_MouseOver_Style As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents Aegis_Selected_Style As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents costModelsNode As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector

End Class
