' Fills a tree control with nodes that mirror a folder on disk. Each subfolder becomes a folder
' node, and each file with the cost model extension becomes a leaf whose Tag holds a
' CostModelManagedItem. CreateFilesFromFolder walks the folders recursively and uses
' AddFolderNode, which records each folder's path in TagString. SelectionControl switches between
' single-select with no drag-and-drop, and multi-select with drag-and-drop; each node copies its
' value into Editable when created.
Imports System.IO
Imports DevComponents.AdvTree


Public Class CostModelTree

    Event NodeClick(ByVal sender As Object, ByVal e As TreeNodeMouseEventArgs)
    Event NodeDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseEventArgs)


    Private _selectioncontrol As Boolean

    Public Property SelectionControl() As Boolean
        Get
            Return _selectioncontrol

        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change has an effect, and True turns off multi-select and drag-and-drop.
            ' Nodes already in the tree keep the Editable value they got when they were created.
            If Value <> _selectioncontrol Then
                _selectioncontrol = Value
                Me.AdvTree1.MultiSelect = Not _selectioncontrol
                Me.AdvTree1.MultiNodeDragDropAllowed = Not _selectioncontrol
                Me.AdvTree1.DragDropEnabled = Not _selectioncontrol
            End If
        End Set
    End Property

    Public Sub CreateFilesFromFolder(ByVal root_folder As String, ByVal root_node As DevComponents.AdvTree.Node)
        ' A missing root folder is created, so loading an empty location gives an empty tree
        ' instead of an exception.
        If Not System.IO.Directory.Exists(root_folder) Then
            System.IO.Directory.CreateDirectory(root_folder)
        End If

        Dim file_names As String() = System.IO.Directory.GetFiles(root_folder)
        Dim directory_names As String() = System.IO.Directory.GetDirectories(root_folder)

        ' Subfolders are added before files, so folder nodes come first at each level. Each call
        ' then recurses to fill the new folder node.
        For Each _child_folder In directory_names
            Dim _new_cost_model_node_folder = AddFolderNode(root_node, New DirectoryInfo(_child_folder).Name)
            Me.CreateFilesFromFolder(_child_folder, _new_cost_model_node_folder)
        Next

        'Create Cost Model Node
        For Each _file In file_names
            If System.IO.Path.GetExtension(_file) = ProjectConstants.CostModelExtension Then
                ' A file that fails to load shows an error box and is skipped, and the remaining
                ' files are still added.
                Try

                    Dim my_managed_item = New CostModelManagedItem(_file, Nothing)
                    Dim _new_node As New DevComponents.AdvTree.Node(New FileInfo(my_managed_item.Filename).Name)
                    _new_node.Tag = my_managed_item
                    _new_node.Editable = Me.SelectionControl
                    root_node.Nodes.Add(_new_node)
                Catch ex As Exception
                    MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Cannot_open_the_cost_model, _file), My.Resources.UI_Strings.str_Cost_Model_cannot_be_read, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Try
            End If
        Next

    End Sub

    Private Function AddFolderNode(ByVal root_node As DevComponents.AdvTree.Node, ByVal folder_name As String) As DevComponents.AdvTree.Node

        ' The folder path is built from the parent's TagString; for example, parent Models and
        ' folder Steel give Models\Steel on Windows.
        Dim parent_folder As String = root_node.TagString
        Dim _node = New DevComponents.AdvTree.Node(folder_name)

        root_node.Nodes.Add(_node)
        _node.Image = My.Resources.folder_closed_16x16
        _node.ImageExpanded = My.Resources.folder_open_16x16
        _node.TagString = System.IO.Path.Combine(parent_folder, folder_name)
        _node.Editable = Me.SelectionControl
        Return _node
    End Function

    ''' <summary>
    ''' Recurses only into children whose Tag is a String and collects children tagged with a
    ''' CostModelManagedItem. include_self is passed down, so each folder node it descends into is
    ''' also added.
    ''' </summary>
    Private Function GetAllCostModelNodes(ByVal root As DevComponents.AdvTree.Node, ByVal include_self As Boolean) As List(Of DevComponents.AdvTree.Node)
        Dim _result As New List(Of DevComponents.AdvTree.Node)
        If include_self Then
            _result.Add(root)
        End If


        For Each _child As Object In root.Nodes
            Dim _child_node = TryCast(_child, DevComponents.AdvTree.Node)
            If _child_node IsNot Nothing Then
                If TypeOf _child_node.Tag Is String Then
                    Dim my_list = GetAllCostModelNodes(_child_node, include_self)
                    _result.AddRange(my_list)
                End If

                If TypeOf _child_node.Tag Is CostModelManagedItem Then
                    _result.Add(_child_node)
                End If
            End If
        Next
        Return _result
    End Function

    Private Sub AdvTree1_AfterNodeInsert(ByVal sender As Object, ByVal e As TreeNodeCollectionEventArgs)
        If e.Node IsNot Nothing Then
            ' Every inserted node gets the shared styles, whether it is a folder or a file node.
            e.Node.StyleSelected = Aegis_Selected_Style
            e.Node.StyleMouseOver = Aegis_MouseOver_Style
            e.Node.Style = Aegis_Element_Style
            e.Node.FullRowBackground = True
        End If
    End Sub

    Private Sub AdvTree1_NodeClick(ByVal sender As Object, ByVal e As TreeNodeMouseEventArgs)
        ' Forwards the inner tree's click so the hosting form can handle it without reaching into
        ' AdvTree1.
        RaiseEvent NodeClick(sender, e)
    End Sub

    Private Sub AdvTree1_NodeDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseEventArgs)
        RaiseEvent NodeDoubleClick(sender, e)
    End Sub
End Class
