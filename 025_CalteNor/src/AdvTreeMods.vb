' Makes a second click on the last-clicked node clear the tree's selection, and adds a subclass
' that keeps each node's second-cell checkbox consistent across the hierarchy. A checkbox change
' is pushed down to all descendants, then each ancestor is recomputed from its children. A flag
' stops the check-change events that these updates raise from running the handler again.
Imports System.Windows.Forms

Public Class DeselectableAdvTree
    Inherits DevComponents.AdvTree.AdvTree

    ''' <summary>
    ''' Node from the previous click, compared by reference so that clicking it again deselects it.
    ''' </summary>
    Private current_node As DevComponents.AdvTree.Node
    Private Sub DeselectableAdvTree_NodeClick(sender As Object, e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles Me.NodeClick
        If current_node Is e.Node Then
            MyBase.SelectedNode = Nothing

            Me.RefreshItems()

            ' Forgetting the node means a third click selects it again instead of deselecting once
            ' more.
            current_node = Nothing
        Else
            current_node = e.Node
        End If
    End Sub
End Class

Public Class DeselectableCheckboxAdvTree
    Inherits DeselectableAdvTree
    ''' <summary>
    ''' Raised after descendants and ancestors have been updated, so handlers see the final states.
    ''' </summary>
    Public Event AfterRecursiveCheck(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs)
    Private Sub Cell_CheckBoxCheckChanged(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles Me.CellCheckChanged
        ' The updates below change checkboxes and raise CellCheckChanged again; the flag makes
        ' those nested calls do nothing.
        If Not doing_custom_recursive_checking Then
            doing_custom_recursive_checking = True

            ' Clicking an indeterminate box resolves it to unchecked before the state is
            ' propagated.
            If e.Cell.Parent.Cells(1).CheckState = CheckState.Indeterminate Then
                e.Cell.Parent.Cells(1).CheckState = CheckState.Unchecked
            End If

            e.Cell.Parent.CheckState = e.Cell.Parent.Cells(1).CheckState

            Me.InternalSelectNodes(e.Cell.Parent, e.Cell.Parent.Cells(1).Checked)

            parent_checker(e.Cell.Parent)

            doing_custom_recursive_checking = False

            RaiseEvent AfterRecursiveCheck(Me, e)
        End If
    End Sub

    Private Sub parent_checker(node As DevComponents.AdvTree.Node)
        ' Recursion ends at a root or below a parent that has no cells.
        If node Is Nothing OrElse (node.Parent Is Nothing OrElse (node.Parent.Cells.Count < 1)) Then
            Exit Sub
        ElseIf node.CheckState = CheckState.Indeterminate Then
            SetNodeCheckbox(node.Parent, CheckState.Indeterminate)
            parent_checker(node.Parent)
            Exit Sub
        End If

        Dim parent As DevComponents.AdvTree.Node = node.Parent
        Dim states As List(Of CheckState) = New List(Of CheckState)()

        For Each child As DevComponents.AdvTree.Node In parent.Nodes
            If child.Cells.Count < 2 Then Continue For

            If child.Cells(1).CheckBoxVisible Then
                states.Add(child.Cells(1).CheckState)
            End If
        Next

        ' The parent takes the shared state only if all visible sibling boxes agree, e.g. Checked,
        ' Checked, Unchecked gives two distinct values and so Indeterminate; no visible boxes also
        ' gives Indeterminate.
        Dim state As CheckState = CheckState.Indeterminate

        Dim count As IEnumerable(Of CheckState) = states.Select(Function(x) x).Distinct()

        If count.Count() = 1 Then state = count.FirstOrDefault()

        ' This overload only changes three-state cells, so a two-state parent keeps its value.
        SetNodeCheckbox(parent, state)
        parent_checker(parent)
    End Sub

    Private doing_custom_recursive_checking As Boolean = False

    Protected Sub InternalSelectNodes(parent_node As DevComponents.AdvTree.Node, value As Boolean)
        If parent_node.HasChildNodes Then
            For Each child As DevComponents.AdvTree.Node In parent_node.Nodes
                ' Depth-first: grandchildren are set before the child; the node passed in is not
                ' changed here.
                If child.HasChildNodes Then
                    Me.InternalSelectNodes(child, value)
                End If

                If child.Cells.Count = 0 Then Continue For

                SetNodeCheckbox(child, value)
            Next
        End If
    End Sub

    Public Sub SetNodeCheckbox(node As DevComponents.AdvTree.Node, value As Boolean)
        ' Only the second cell holds the checkbox, and a hidden or non-CheckBox-style box is left
        ' alone.
        If node Is Nothing OrElse node.Cells.Count < 2 Then Exit Sub
        Dim cell As DevComponents.AdvTree.Cell = node.Cells(1)

        If cell.CheckBoxVisible AndAlso cell.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox Then
            If cell.CheckBoxThreeState Then
                cell.CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            Else
                cell.Checked = value
            End If
            ' Keeps the node's own CheckState in step with the cell.
            node.CheckState = node.Cells(1).CheckState
        End If
    End Sub

    Public Sub SetNodeCheckbox(node As DevComponents.AdvTree.Node, value As CheckState)
        If node IsNot Nothing AndAlso node.Cells.Count >= 2 Then
            Dim cell As DevComponents.AdvTree.Cell = node.Cells(1)

            If cell.CheckBoxVisible AndAlso cell.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox AndAlso cell.CheckBoxThreeState Then
                cell.CheckState = value
                node.CheckState = node.Cells(1).CheckState
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives Unchecked for any node without a visible standard checkbox in its second cell.
    ''' </summary>
    Public Function GetNodeCheckbox(node As DevComponents.AdvTree.Node) As CheckState
        If node Is Nothing Then Return CheckState.Unchecked

        If node.Cells.Count < 2 Then Return CheckState.Unchecked

        Return Me.GetNodeCheckbox(node.Cells(1))
    End Function

    Protected Function GetNodeCheckbox(cell As DevComponents.AdvTree.Cell) As CheckState
        If cell Is Nothing Then Return CheckState.Unchecked

        If cell.CheckBoxVisible Then
            If cell.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox Then
                Return cell.CheckState
            Else
                Return CheckState.Unchecked
            End If
        Else
            Return CheckState.Unchecked
        End If
    End Function
End Class
