' A project-tree node for a named group of CAD paths, whose children are path nodes and further
' group nodes. GetPolylines walks that subtree depth-first, and most members work through its
' result. Renaming stamps the new name as GroupName on every gathered path, and Color reads or
' sets one colour across all of them. Delete and Flip change the project's CADPaths list, and
' Enabled reflects the paths' visibility. Editing actions, rename and delete all follow AllowEdit,
' which needs the project's global settings to be present and not in read-only mode.
Imports ProjectTree.NodeClass
Imports UUBase.Common.Math.Geometry
Imports UU_CAD
Imports UU_Mining

Partial Public Class PolylineGroupNode 
Inherits PathGroupCollectionTreeNode
   Implements ProjectTree.NodeClass.ISupportsActions
  
   ''' <summary>
   ''' Supplies the global settings that AllowEdit reads and the CADPaths list that Delete and Flip
   ''' change.
   ''' </summary>
   Dim _project As Project

   ''' <summary>A group of the project's polylines (their GroupName).</summary>
   Public Sub New(name As String, project As Project)
      MyBase.New(name)
      _project = project
   End Sub

   ''' <summary>
   ''' These resource strings are read once by the shared constructor, and each is passed as both
   ''' the first and the second Action argument.
   ''' </summary>
   Public Shared ReadOnly GROUP_COMMAND As String
   Public Shared ReadOnly UNGROUP_COMMAND As String
   Public Shared ReadOnly OFFSET_COMMAND As String
   Public Shared ReadOnly EXPORT_COMMAND As String
   Public Shared ReadOnly SWITCH_DIRECTION_COMMAND As String

   Shared Sub New()
      GROUP_COMMAND = My.Resources.UI_Strings.str_Edit_Group
      UNGROUP_COMMAND = My.Resources.UI_Strings.str_Ungroup
      OFFSET_COMMAND = My.Resources.UI_Strings.str_Offset
      EXPORT_COMMAND = My.Resources.UI_Strings.str_Export
      SWITCH_DIRECTION_COMMAND = My.Resources.UI_Strings.str_Switch_Direction
   End Sub
   Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
      Get
         ' The list is built fresh on every read so that AllowEdit is re-evaluated. Export is the
         ' only action passed True whatever the read-only mode. Group and Ungroup sit under the
         ' Properties group with Nothing as their bitmap.
         Return New List(Of ISupportsActions.Action) From {
                     New ISupportsActions.Action(OFFSET_COMMAND, OFFSET_COMMAND,
                                                False, My.Resources.offset_16x16.GetMenuImage(AllowEdit), AllowEdit, False),
                                                          New ISupportsActions.Action(EXPORT_COMMAND, EXPORT_COMMAND,
                                                False, My.Resources.save_16x16, True, False),
                           New ISupportsActions.Action(SWITCH_DIRECTION_COMMAND, SWITCH_DIRECTION_COMMAND,
                                                False, My.Resources.flip_16x16.GetMenuImage(AllowEdit), AllowEdit, False),
                                                          New ISupportsActions.Action(GROUP_COMMAND, GROUP_COMMAND,
                                            False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), AllowEdit, False) With {.GroupName = My.Resources.UI_Strings.str_Properties},
                           New ISupportsActions.Action(UNGROUP_COMMAND, UNGROUP_COMMAND,
                                            False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), AllowEdit, False) With {.GroupName = My.Resources.UI_Strings.str_Properties}
                              }
      End Get
   End Property


   Public Overrides ReadOnly Property AllowRename As Boolean
      Get

          Return AllowEdit
      End Get
   End Property


   Public Overrides Property Id() As String
      Get
         Return _name
      End Get
      Set(value As String)
         ' An unchanged name returns early, so a no-op rename does not rewrite GroupName on every
         ' path.
         If String.Equals(_name, value) Then
            Return
         End If
         MyBase._name = value
         ' GetPolylines is recursive, so paths under nested group nodes also take this group's new
         ' name.
         For Each p In GetPolylines()
            p.GroupName = MyBase._name
         Next
      End Set
   End Property

   Public Overrides ReadOnly Property Text() As String
      Get
         Return _name
      End Get
   End Property

   Public Overrides Property Color As Color
      Get
         Dim c As List(Of AegisPath) = GetPolylines()
         ' An empty group has no shared colour and yields the default Color, which is the same
         ' value a mixed group returns.
         If c.Count = 0 Then
            Return Nothing
         End If
         Dim c1 As Color = c.First.color
         ' Every path must match the first one. For red, red and blue, the match count is 2
         ' against 3, so the result is the default Color.
         If c.Where(Function(m) m.color = c1).Count = c.Count Then
            Return c1
         End If
         Return Nothing

      End Get
      Set
         For Each m In GetPolylines()
            ' Alpha is forced to 255, so a value with ARGB (128, 10, 20, 30) is stored as (255,
            ' 10, 20, 30).
            m.color = Color.FromArgb(255, value)
         Next
      End Set
   End Property

   Public Overrides ReadOnly Property AllowDelete As Boolean
      Get
         Return AllowEdit
      End Get
   End Property

   Public Overrides Sub Delete()
      Delete(True)
   End Sub

   Public Overrides Sub Delete(confirm_delete As Boolean)
      ' The dialog defaults to Cancel. Once confirmed, every path in the subtree, including paths
      ' in nested groups, is removed from CADPaths.
      If confirm_delete AndAlso MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all_of, My.Resources.UI_Strings.str_Delete_Paths, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
         Return
      End If
      For Each p In GetPolylines()
         _project.CADPaths.Remove(p)
      Next
   End Sub

   Public Overrides ReadOnly Property Enabled As Boolean
      Get
         Dim pp As List(Of AegisPath) = GetPolylines()
         ' A group with no paths reads as enabled. Otherwise it is disabled only when every path
         ' is hidden, so one visible path out of two keeps it enabled.
         If pp.Count = 0 Then
            Return True
         End If
         If pp.Where(Function(m) Not m.Visible).Count = pp.Count Then
            Return False
         End If
         Return True
      End Get
   End Property

   Private ReadOnly Property AllowEdit As Boolean
      Get
         Return (_project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing) AndAlso (Not _project.GlobalSettings.ReadOnlyMode)
      End Get
   End Property
   ''' <summary>
   ''' Direct PathNode children contribute their Path, and nested PolylineGroupNode children
   ''' contribute their own gathered lists, so the order follows the children depth-first. Children
   ''' of any other type are skipped.
   ''' </summary>
   Public Function GetPolylines() As List(Of AegisPath)
      Dim c As New List(Of AegisPath)
      For Each i As AbstractProjectTreeNode In Children
         If TypeOf (i) Is PathNode Then
            c.Add(DirectCast(i, PathNode).Path)
         End If
         If TypeOf (i) Is PolylineGroupNode Then
            c.AddRange(DirectCast(i, PolylineGroupNode).GetPolylines())
         End If
      Next
      Return c
   End Function


   Public Sub Flip()
      ' In read-only mode no path is reversed.
      If Not AllowEdit Then Return
      For Each m As AegisPath In GetPolylines()
         ' A path gathered from the tree but absent from CADPaths is skipped, because there is no
         ' slot to replace.
         Dim i = _project.CADPaths.IndexOf(m)
         If i < 0 Then
            Continue For
         End If
         ' Enumerable.Reverse yields a new reversed sequence and leaves m.points unchanged. The
         ' new path is built from those points plus the colour, Id, SourceFile and GroupName of
         ' the old one.
         Dim p As New AegisPath(New List(Of Point3)(Enumerable.Reverse(m.points)),
                                m.color, m.Id, m.SourceFile) _
                                   With {.GroupName = m.GroupName}

         ' Removing the path and then inserting at the same index keeps its position; a path at
         ' index 2 comes back at index 2 with its points reversed.
         _project.CADPaths.Remove(m)
         _project.CADPaths.Insert(i, p)
      Next
   End Sub

   Protected Overrides Sub OnSelectionChanged()
      MyBase.OnSelectionChanged()
      ' Only direct PathNode children receive this node's selection state. A child whose own node
      ' is selected keeps its path's state, and nested group nodes are not visited here.
      For Each i In Children
         If TypeOf (i) Is PathNode Then
            If i.Selected Then
               Continue For
            End If
            DirectCast(i, PathNode).Path.Selected = Selected
         End If
      Next
   End Sub
End Class
