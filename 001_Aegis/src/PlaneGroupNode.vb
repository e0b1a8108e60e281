' Tree node for a named group of planes whose name, colour, visibility and deletion act on the
' planes beneath it rather than on state of its own. GetPlanes gathers those planes recursively
' from child plane nodes and nested group nodes, and most members route through that freshly built
' list. Editing actions, renaming and deletion are gated by IsEditable, which needs a project
' whose settings exist and are not read-only. Selection changes reach only direct child plane
' nodes that are not themselves selected.
Imports UU_CAD
Imports System.Drawing
Imports System.Windows.Forms
Imports ProjectTree.NodeClass

Public Class PlaneGroupNode
    Inherits PlaneGroupCollectionTreeNode
    Implements ISupportsActions


    Private _project As Project

    ''' <summary>A group of the project's planes (their GroupName).</summary>
    Public Sub New(name As String, project As Project)
        MyBase.New(name)
        _project = project
    End Sub
    Public Shared ReadOnly GROUP_COMMAND As String = My.Resources.UI_Strings.str_Edit_Group
    Public Shared ReadOnly UNGROUP_COMMAND As String = My.Resources.UI_Strings.str_Ungroup

    Private ReadOnly Property IsEditable As Boolean
        Get
            ' Any missing link in the project-to-settings chain makes the group read-only instead
            ' of throwing.
            Return _project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            Return New ISupportsActions.Action() {
            New ISupportsActions.Action(GROUP_COMMAND, GROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), IsEditable, False) With {.GroupName = NameOf(PlaneGroupNode)},
            New ISupportsActions.Action(UNGROUP_COMMAND, UNGROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), IsEditable, False) With {.GroupName = NameOf(PlaneGroupNode)}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return IsEditable
        End Get
    End Property

    Public Overrides Property Id As String
        Get
            Return _name
        End Get
        Set(value As String)
            ' Assigning the current name returns early, skipping the walk over every plane.
            If String.Equals(_name, value) Then
                Return
            End If
            _name = value
            ' Because GetPlanes recurses, planes inside nested groups also receive this group's
            ' name.
            For Each iPlane As AegisPlane In GetPlanes()
                iPlane.GroupName = _name
            Next
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Dim iPlanes As List(Of AegisPlane) = GetPlanes()

            If iPlanes.Count = 0 Then
                Return Drawing.Color.Empty
            End If

            ' Only RGB is compared, so planes (A=255, red) and (A=72, red) count as the same
            ' colour.
            Dim iAllSameColor As Boolean = iPlanes.Where(Function(m) m.Color.R = iPlanes.First().Color.R AndAlso m.Color.G = iPlanes.First().Color.G AndAlso m.Color.B = iPlanes.First().Color.B).Count() = iPlanes.Count

            ' The group shows alpha 255 only when every plane is fully opaque; one non-opaque
            ' plane drops it to 72.
            Dim iAlpha As Integer = If(iPlanes.Where(Function(m) m.Color.A = 255).Count() = iPlanes.Count, 255, 72)
            ' Color.Empty has zero RGB, so mixed plane colours produce black at the computed
            ' alpha.
            Return Drawing.Color.FromArgb(
                    iAlpha,
                    If(
                        iAllSameColor,
                        iPlanes.First().Color,
                        Drawing.Color.Empty
                    )
                )
        End Get
        Set(value As Color)
            For Each iPlane In GetPlanes()
                Dim iColor As Drawing.Color = iPlane.Color
                ' Each plane keeps its own alpha and takes only the RGB of value, so recolouring
                ' does not alter transparency.
                iPlane.Color = Drawing.Color.FromArgb(iColor.A, value)
            Next
        End Set
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return IsEditable
        End Get
    End Property
    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        ' The parameterless Delete always asks first; Button2, Cancel, is the default button.
        If confirm_delete Then
            Dim res As DialogResult = MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all_of5,
                My.Resources.UI_Strings.str_Delete_Planes,
                MessageBoxButtons.OKCancel,
                MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button2)

            If res = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The loop runs over a newly built list, so removing planes from CADPlanes does not
        ' disturb the iteration.
        For Each iPlane As AegisPlane In GetPlanes()
            _project.CADPlanes.Remove(iPlane)
        Next
    End Sub

    Public Overrides ReadOnly Property Enabled As Boolean
        Get

            Dim iPlanes As List(Of AegisPlane)
            iPlanes = GetPlanes()

            ' An empty group reports enabled; only a group whose planes are all hidden reports
            ' disabled.
            If iPlanes.Count = 0 Then
                Return True
            End If

            If iPlanes.Where(Function(m) Not m.Visible).Count = iPlanes.Count Then
                Return False
            End If

            Return True

        End Get
    End Property

    ''' <summary>
    ''' Depth-first in child order: plane nodes add their plane, nested group nodes add their own
    ''' collected planes, and other node types are skipped.
    ''' </summary>
    Public Function GetPlanes() As List(Of AegisPlane)

        Dim iPlanes As New List(Of AegisPlane)

        For Each iNode As AbstractProjectTreeNode In Me.Children

            If TypeOf iNode Is PlaneNode Then
                iPlanes.Add(DirectCast(iNode, PlaneNode).Plane)
            End If

            If TypeOf iNode Is PlaneGroupNode Then
                iPlanes.AddRange(DirectCast(iNode, PlaneGroupNode).GetPlanes())
            End If

        Next

        Return iPlanes

    End Function

    Public Overrides Sub SetTransparencyOfAllPlanes(value As Boolean)
        For Each m As AegisPlane In GetPlanes()
            ' The flag is inverted: passing True calls SetPlaneTransparency(False).
            m.SetPlaneTransparency(Not value)
        Next
    End Sub

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()

        For Each iNode As AbstractProjectTreeNode In Me.Children
            ' Planes inside nested groups are not changed here.
            If Not TypeOf iNode Is PlaneNode Then
                Continue For
            End If

            ' Child nodes that are themselves selected keep their plane's state; the others follow
            ' the group's selection, so deselecting the group clears them.
            If DirectCast(iNode, PlaneNode).Selected Then
                Continue For
            End If

            DirectCast(iNode, PlaneNode).Plane.Selected = Me.Selected
        Next
    End Sub

End Class
