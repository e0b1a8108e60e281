' Configures the cost-model tree for multi-node selection and drag-and-drop, stores the cost
' models path constant on the root node, and builds two bordered, padded element styles.
' Drag-feedback and before-drop events go to the form's AdvTree1_NodeDragFeedback and
' AdvTree1_NodeDrop handlers.
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports calmeZo.Utilities
Imports System.Drawing.Printing
Imports DevComponents.AdvTree
Imports DevComponents

Partial Public Class CostModelManager
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' AddHandler attaches the handlers again on every call. A second call would make each drag
    ''' event run its handler twice, so call this once per form instance.
    ''' </summary>
    Public Sub SetupTree()
        Me.AdvTree1.FullRowSelect = True
        Me.AdvTree1.MultiSelect = True
        Me.AdvTree1.MultiNodeDragDropAllowed = True
        Me.AdvTree1.MultiNodeDragCountVisible = True
        ' AnyNode lets a selection include nodes under different parents. Together with the two
        ' drag flags above, this lets several nodes be dragged at once with their count shown.
        Me.AdvTree1.MultiSelectRule = DevComponents.AdvTree.eMultiSelectRule.AnyNode

        Me.AdvTree1.NodesConnector = New DevComponents.AdvTree.NodeConnector() With {.LineColor = System.Drawing.Color.Gray}
        Me.AdvTree1.ColorSchemeStyle = DevComponents.AdvTree.eColorSchemeStyle.Office2007
        ' Selection highlights whole rows rather than single cells, which matches FullRowSelect.
        Me.AdvTree1.SelectionPerCell = False
        ' The root node carries the cost models path constant in its TagString.
        Me.costModelsNode.TagString = ProjectConstants.CostModelsPath

        Dim fs As New DotNetBar.ElementStyle(ProjectConstants.UserInterface)
        fs.BackColor = System.Drawing.Color.FromArgb(173, 173, 173)
        fs.BackColor2 = System.Drawing.Color.FromArgb(173, 173, 173)
        fs.BackColorGradientAngle = 90
        fs.BorderBottomWidth = 1
        fs.BorderColor = System.Drawing.Color.DarkGray
        fs.BorderLeftWidth = 1
        fs.BorderRightWidth = 1
        fs.BorderTopWidth = 1
        fs.CornerDiameter = 4
        fs.CornerType = DevComponents.DotNetBar.eCornerType.Square
        fs.Description = "Style1"
        fs.Name = "Style1"
        fs.PaddingBottom = 3
        fs.PaddingLeft = 3
        fs.PaddingRight = 3
        fs.PaddingTop = 3
        fs.TextColor = System.Drawing.Color.Black

        ' This style repeats every setting of fs except the background, which is light blue-green
        ' instead of grey. Both gradient colours are equal, so the 90-degree angle gives a flat
        ' fill.
        Dim es As New DotNetBar.ElementStyle(ProjectConstants.UserInterface)
        es.BackColor = System.Drawing.Color.FromArgb(205, 236, 240)
        es.BackColor2 = System.Drawing.Color.FromArgb(205, 236, 240)
        es.BackColorGradientAngle = 90
        es.BorderBottomWidth = 1
        es.BorderColor = System.Drawing.Color.DarkGray
        es.BorderLeftWidth = 1
        es.BorderRightWidth = 1
        es.BorderTopWidth = 1
        es.CornerDiameter = 4
        es.CornerType = DevComponents.DotNetBar.eCornerType.Square
        es.Description = "Style1"
        es.Name = "Style1"
        es.PaddingBottom = 3
        es.PaddingLeft = 3
        es.PaddingRight = 3
        es.PaddingTop = 3
        es.TextColor = System.Drawing.Color.Black

        AddHandler Me.AdvTree1.NodeDragFeedback, AddressOf AdvTree1_NodeDragFeedback
        ' BeforeNodeDrop is raised before the tree completes the move, so the handler runs ahead
        ' of the drop itself.
        AddHandler Me.AdvTree1.BeforeNodeDrop, AddressOf AdvTree1_NodeDrop
    End Sub

End Class
