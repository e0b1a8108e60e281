' Mirrors a folder of cost model files as a tree and keeps that tree, the editor tabs and the
' toolbar in step with the files on disk. CreateFilesFromFolder walks the folders recursively. It
' stores each cost model file's managed item in a node's Tag and subscribes to its change events.
' Those events mark unsaved models in node styles and tab captions, and they copy the currency
' symbol into a shared string map. Folder nodes carry their directory path as a string tag, which
' the in-place rename and UpdateChildPaths rely on to rename entries on disk and rewrite the paths
' below them. Opening a model hands its managed item to the editor setup, and closing a tab asks
' whether to save, revert or cancel before the handlers are detached.
Imports calmeZo.Aegis.UI.Controls

Partial Public Class CostModelManager
    Inherits Aegis.ChildFormSuperClass

    ''' <summary>
    ''' Key under which costModelItem_PropertyChanged writes the edited model's currency symbol into
    ''' _global.StringMap.
    ''' </summary>
    Private _CurrencyString As String

    ''' <summary>
    ''' Fills root_node from disk, depth first. A missing folder is created and yields no nodes.
    ''' Subfolders are added before files, so folder nodes come ahead of file nodes at each level.
    ''' Files with any other extension are ignored.
    ''' </summary>
    Public Sub CreateFilesFromFolder(root_folder As String, root_node As DevComponents.AdvTree.Node)
        If Not IO.Directory.Exists(root_folder) Then
            IO.Directory.CreateDirectory(root_folder)
        Else
            Dim files As String() = IO.Directory.GetFiles(root_folder)
            Dim subs As String() = IO.Directory.GetDirectories(root_folder)
            Dim i As Integer = 0
            While i < subs.Length
                Dim sub_folder As String = subs(i)
                ' The child node is named after the last path segment, so "C:\Models\Mine" gives
                ' "Mine"; recursion then fills that node from the subfolder.
                Dim new_node As DevComponents.AdvTree.Node = CreateNewNode(root_node, New IO.DirectoryInfo(sub_folder).Name)
                CreateFilesFromFolder(sub_folder, new_node)
                i += 1
            End While

            For Each filename As String In files
                If IO.Path.GetExtension(filename) = ProjectConstants.CostModelExtension Then
                    Try
                        ' If reading the file throws, no handlers are attached and no node is
                        ' added. The catch below reports that file and the loop moves on to the
                        ' next one.
                        Dim source As CostModelManagedItem = New CostModelManagedItem(filename, Nothing)
                        AddHandler source.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf costModel_PropertyChanged)
                        AddHandler source.CostModelItem.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf costModelItem_PropertyChanged)
                        ' Each model node shows the file name with its extension, and its Tag
                        ' holds the managed item that the other handlers look up with TryCast.
                        Dim cmNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node(New IO.FileInfo(source.Filename).Name)
                        cmNode.Tag = source
                        root_node.Nodes.Add(cmNode)

                    Catch ex As Exception
                        MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Cannot_open_the_cost_model, filename), My.Resources.UI_Strings.str_Cost_Model_cannot_be_read, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End Try
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs when a managed item's state changes. Tabs are matched by reference on Tag, so only tabs
    ''' showing this exact item are touched. An unsaved item gets " * " after its file name, so
    ''' "Model.ext" becomes "Model.ext * ". The whole tree under costModelsNode is then restyled.
    ''' </summary>
    Private Sub costModel_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim managedItem As CostModelManagedItem = TryCast(sender, CostModelManagedItem)
        If managedItem IsNot Nothing Then
            Dim unsaved As Boolean = managedItem.NeedsSave

            For Each tabObject As Object In SuperTabControl1.Tabs
                Dim t As DevComponents.DotNetBar.SuperTabItem = TryCast(tabObject, DevComponents.DotNetBar.SuperTabItem)
                If Not t Is Nothing AndAlso t.Tag Is sender Then
                    If unsaved Then t.Text = String.Format("{0} * ", IO.Path.GetFileName(managedItem.Filename)) Else t.Text = String.Format("{0}", IO.Path.GetFileName(managedItem.Filename))
                End If
            Next
            UpdateChildNodes(costModelsNode)
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to the CurrencySymbol property; changes to any other property of the model are
    ''' ignored.
    ''' </summary>
    Private Sub costModelItem_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim model As CostModel = TryCast(sender, CostModel)
        If model IsNot Nothing Then
            If e.PropertyName = "CurrencySymbol" Then
                _global.StringMap(_CurrencyString) = model.CurrencySymbol
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recurses only into folder nodes, which are tagged with a string path. Model nodes get the
    ''' unsaved style while NeedsSave is true and the normal style otherwise.
    ''' </summary>
    Private Sub UpdateChildNodes(node As DevComponents.AdvTree.Node)
        If Not node Is Nothing Then
            For Each n As DevComponents.AdvTree.Node In node.Nodes
                If n IsNot Nothing Then
                    If TypeOf n.Tag Is String Then
                        UpdateChildNodes(n)
                    End If

                    Dim cmSafe As CostModelManagedItem = TryCast(n.Tag, CostModelManagedItem)
                    If cmSafe IsNot Nothing Then
                        n.Style = If(cmSafe.NeedsSave, UnsavedNodeStyle, ElementStyle1)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' With no tabs open, every editing command is disabled; Save All also needs at least two open
    ''' tabs.
    ''' </summary>
    Private Sub CostModelManager_StateChanged(sender As Object, e As EventArgs) Handles SuperTabControl1.SelectedTabChanged
        Dim hasTabs As Boolean = SuperTabControl1.Tabs.Count > 0
        Me.btn_save.Enabled = hasTabs
        Me.btn_add_cost.Enabled = hasTabs
        Me.btn_remove_cost.Enabled = hasTabs
        Me.btn_save_as.Enabled = hasTabs
        Me.btn_project_costs.Enabled = hasTabs
        Me.btn_scenario_costs.Enabled = hasTabs
        Me.btn_add_detonators.Enabled = hasTabs
        Me.btn_add_explosive.Enabled = hasTabs
        Me.btn_add_primer.Enabled = hasTabs
        Me.btn_close_all.Enabled = hasTabs
        Me.btn_save_all.Enabled = SuperTabControl1.Tabs.Count > 1
    End Sub

    Private Sub cmi_add_folder_Click(sender As Object, e As EventArgs) Handles cmi_add_folder.Click
        AddNewFolder(AdvTree1.SelectedNode)
    End Sub

    ''' <summary>
    ''' Hosts an editable text box inside the selected node. The edit is committed through
    ''' RenameBox_Validated, which the key and focus handlers trigger.
    ''' </summary>
    Private Sub cmi_rename_Click(sender As Object, e As EventArgs) Handles cmi_rename.Click
        Dim renameBox As DevComponents.DotNetBar.Controls.TextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        renameBox.Height = 12
        renameBox.TextAlign = HorizontalAlignment.Left
        renameBox.Multiline = False
        renameBox.Text = AdvTree1.SelectedNode.Text
        AddHandler renameBox.KeyUp, New KeyEventHandler(AddressOf RenameBox_KeyUp)
        AddHandler renameBox.LostFocus, New EventHandler(AddressOf RenameBox_LostFocus)
        AddHandler renameBox.Validated, New EventHandler(AddressOf RenameBox_Validated)
        AdvTree1.SelectedNode.HostedControl = renameBox
        renameBox.AutoSelectAll = True
        renameBox.Focus()
    End Sub

    Private Sub RenameBox_KeyUp(sender As Object, e As KeyEventArgs)
        Dim renameBox As DevComponents.DotNetBar.Controls.TextBoxX = TryCast(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        If renameBox IsNot Nothing Then
            ' Toggling Enabled pushes focus off the box, so validation runs and
            ' RenameBox_Validated applies the typed name.
            If e.KeyCode = Keys.Enter Then
                renameBox.Enabled = False
                renameBox.Enabled = True
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape first discards the typed text with ResetText and then forces the same
                ' validation.
                renameBox.ResetText()
                renameBox.Enabled = False
                renameBox.Enabled = True
            End If
        End If
    End Sub

    Private Sub RenameBox_LostFocus(sender As Object, e As EventArgs)
        Dim renameBox As DevComponents.DotNetBar.Controls.TextBoxX = TryCast(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        If renameBox IsNot Nothing Then
            renameBox.Enabled = False
            renameBox.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies a rename to disk and to the tree. The old path comes from TagString for folders and
    ''' from Filename for models, and the target directory is the parent node's path. Any failure
    ''' restores the old text. The hosted box is removed in every case.
    ''' </summary>
    Private Sub RenameBox_Validated(sender As Object, e As EventArgs)
        Dim renameBox As DevComponents.DotNetBar.Controls.TextBoxX = TryCast(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        If renameBox IsNot Nothing Then
            Dim old_path As String = AdvTree1.SelectedNode.TagString
            Dim old_name As String = AdvTree1.SelectedNode.Text
            If TypeOf AdvTree1.SelectedNode.Tag Is CostModelManagedItem Then
                old_path = CType(AdvTree1.SelectedNode.Tag, CostModelManagedItem).Filename
            End If
            Dim parent_dir As String = AdvTree1.SelectedNode.Parent.TagString

            If Not String.Equals(old_name, renameBox.Text) Then
                Try
                    If TypeOf AdvTree1.SelectedNode.Tag Is String Then
                        ' RenameDirectory takes only the new name, not a full path. The node's
                        ' path and every descendant path are then rewritten to match.
                        My.Computer.FileSystem.RenameDirectory(old_path, renameBox.Text)
                        AdvTree1.SelectedNode.Text = renameBox.Text
                        AdvTree1.SelectedNode.TagString = IO.Path.Combine(parent_dir, renameBox.Text)
                        UpdateChildPaths(AdvTree1.SelectedNode, old_path, AdvTree1.SelectedNode.TagString)
                    ElseIf TypeOf AdvTree1.SelectedNode.Tag Is CostModelManagedItem Then
                        ' Forces the cost model extension, so typing "Budget" renames the file to
                        ' "Budget" plus that extension.
                        If Not IO.Path.HasExtension(renameBox.Text) OrElse Not IO.Path.GetExtension(renameBox.Text).Equals(ProjectConstants.CostModelExtension) Then
                            renameBox.Text = IO.Path.ChangeExtension(renameBox.Text, ProjectConstants.CostModelExtension)
                        End If
                        ' An existing file with the target name is left alone, and in that case
                        ' the node and the item keep their old name.
                        If Not IO.File.Exists(IO.Path.Combine(parent_dir, renameBox.Text)) Then
                            My.Computer.FileSystem.RenameFile(old_path, renameBox.Text)
                            AdvTree1.SelectedNode.Text = renameBox.Text
                            CType(AdvTree1.SelectedNode.Tag, CostModelManagedItem).Filename = IO.Path.Combine(parent_dir, renameBox.Text)
                        End If
                    Else
                        renameBox.Text = old_name
                    End If
                Catch ex As Exception
                    renameBox.Text = old_name
                End Try
            End If
            AdvTree1.SelectedNode.HostedControl = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the stored paths below a renamed folder. For example, with old "C:\M\A" and new
    ''' "C:\M\B", a subfolder tag "C:\M\A\X" becomes "C:\M\B\X". A model's new path is built from
    ''' its parent's path, which has already been rewritten by the time that model is reached.
    ''' </summary>
    Private Sub UpdateChildPaths(node As DevComponents.AdvTree.Node, old_path As String, new_path As String)
        For Each n As DevComponents.AdvTree.Node In node.Nodes
            If n IsNot Nothing Then
                If TypeOf n.Tag Is String Then
                    If CStr(n.Tag).IndexOf(old_path) > -1 Then
                        n.Tag = CStr(n.Tag).Replace(old_path, new_path)
                    End If
                    UpdateChildPaths(n, old_path, new_path)
                End If

                Dim cmSafe As CostModelManagedItem = TryCast(n.Tag, CostModelManagedItem)
                If cmSafe IsNot Nothing Then
                    cmSafe.Filename = IO.Path.Combine(n.Parent.TagString, IO.Path.GetFileName(cmSafe.Filename))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Double-clicking a folder node does nothing; only model nodes open an editor.
    ''' </summary>
    Public Sub TreeNodeDoubleClicked(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles AdvTree1.NodeDoubleClick
        Dim managedItem As CostModelManagedItem = TryCast(e.Node.Tag, CostModelManagedItem)
        If managedItem IsNot Nothing Then
            SetupCostModelEditor(managedItem)
        End If
    End Sub

    ''' <summary>
    ''' If the close is already cancelled, nothing happens. Yes saves and No reverts the changes,
    ''' and in both cases the tab still closes. Cancel keeps the tab open. Handlers are removed only
    ''' when the tab really closes, so a kept tab still tracks its changes.
    ''' </summary>
    Public Sub OnTabClose(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripTabItemCloseEventArgs)
        If Not e.Cancel Then
            Dim closingCostModel As CostModelManagedItem = TryCast(e.Tab.Tag, CostModelManagedItem)
            If closingCostModel IsNot Nothing Then
                If closingCostModel.NeedsSave Then

                    Dim result As DialogResult = MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Want_to_save_your_changes_to, closingCostModel.Filename), My.Resources.UI_Strings.str_Save_Changes, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                    If result = DialogResult.Yes Then
                        closingCostModel.Save()
                    ElseIf result = DialogResult.Cancel Then
                        e.Cancel = True
                    ElseIf result = DialogResult.No Then
                        closingCostModel.Revert()
                    End If
                End If
                If Not e.Cancel Then closingCostModel.RemoveCostModelChangedHandlers()
            End If
        End If
    End Sub

    Private Sub cmi_open_Click(sender As Object, e As EventArgs) Handles cmi_open.Click
        ' Opens an editor for each selected model node; selected folders are skipped.
        For Each n As DevComponents.AdvTree.Node In AdvTree1.SelectedNodes
            If n IsNot Nothing AndAlso TypeOf n.Tag Is CostModelManagedItem Then
                SetupCostModelEditor(CType(n.Tag, CostModelManagedItem))
            End If
        Next
    End Sub

    Private Sub btn_new_cost_model_Click(sender As Object, e As EventArgs) Handles btn_new_cost_model.Click
        ' Suggests a generated "CostModel_" name in the cost models folder. An empty result means
        ' the dialog was cancelled.
        Dim filename As String = Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Directory, String.Format(My.Resources.UI_Strings.str_Cost_Model1, ProjectConstants.CostModelExtension), UUBase.Common.files.Paths.GenerateNewFileName(ProjectConstants.CostModelsPath, "CostModel_", ""), ProjectConstants.CostModelsPath)
        If Not String.IsNullOrEmpty(filename) Then
            ' The new file must belong to a folder that already has a node. The folder tree under
            ' costModelsNode is tried first and SelectPathNode second; if neither finds a node,
            ' the file is refused as being outside the cost model directory.
            Dim containingNode As DevComponents.AdvTree.Node = SelectPathNodes(IO.Path.GetDirectoryName(filename), costModelsNode)
            If containingNode Is Nothing Then
                containingNode = SelectPathNode(filename)
            End If
            If containingNode IsNot Nothing Then
                AddNewCostModel(containingNode, filename, Nothing)
            Else
                MessageBox.Show(My.Resources.UI_Strings.str_Cannot_create_new_cost_model_outside, My.Resources.UI_Strings.str_Outside_of_Cost_Model_Directory, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    Private Sub cmi_new_Click(sender As Object, e As EventArgs) Handles cmi_new.Click
        ' Expects the selected node to be a folder, so that its TagString is a directory path; the
        ' new model gets a file name generated from "CostModel1" inside that folder.
        Dim parent_dir As String = AdvTree1.SelectedNode.TagString
        Dim new_filename As String = UUBase.Common.files.Paths.GenerateNewFileName(parent_dir, "CostModel1", ProjectConstants.CostModelExtension)
        Dim filename As String = IO.Path.Combine(parent_dir, new_filename)
        AddNewCostModel(AdvTree1.SelectedNode, filename, Nothing)
    End Sub

End Class
