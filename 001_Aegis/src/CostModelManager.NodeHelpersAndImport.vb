Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Aegis.Common
Imports calmeZo.Utilities.Helpers
Imports UUBase.Common.files
Imports System.IO

Partial Public Class CostModelManager
    Inherits ChildFormSuperClass

    Private _currencyCharacterKey As String

    Private Sub cmi_import_Click(sender As Object, e As EventArgs) Handles cmi_import.Click

        Dim selectedNode = AdvTree1.SelectedNode
        ' Import runs only when a folder node is selected.
        If TypeOf selectedNode.Tag Is String Then
            ImportCostModel(selectedNode)
        End If
    End Sub

    ''' <summary>
    ''' Returns the folder Node representing the folder of <i>selectedPath</i>.
    ''' The cost models node is refreshed first and then searched recursively.
    ''' </summary>
    ''' <param name="selectedPath">Path of node to look for</param>
    ''' <remarks>This method uses the TagString as path for node.</remarks>
    Private Function SelectPathNode(selectedPath As String) As Node
        Dim foundNode As Node

        ' Returns Nothing for an empty path or one outside the cost models folder. The folder test
        ' is a case-insensitive substring match.
        If String.IsNullOrEmpty(selectedPath) Then
            foundNode = Nothing
        ElseIf selectedPath.ToLowerInvariant().IndexOf(ProjectConstants.CostModelsPath.ToLowerInvariant) <> -1 Then
            '  Refresh the node children
            costModelsNode.Nodes.Clear()
            ' The refresh rebuilds every child node, so node references taken before this call are
            ' no longer in the tree.
            CreateFilesFromFolder(ProjectConstants.CostModelsPath, costModelsNode)

            ' The file's folder is searched, not the file itself.
            foundNode = SelectPathNodes(Path.GetDirectoryName(selectedPath), costModelsNode)
        Else
            foundNode = Nothing
        End If
        Return foundNode
    End Function

    ''' <summary>
    ''' Creates the new Node for selected path and adds it under selectedNode.
    ''' </summary>
    ''' <param name="selectedNode"> Node that new node belongs to.</param>
    ''' <param name="selectedPath"> Name of directory to create</param>
    ''' <returns>A Node object for selectedPath</returns>
    Private Function CreateNewNode(selectedNode As Node, selectedPath As String) As Node
        Dim currentPath As String
        Dim newNode As Node

        currentPath = selectedNode.TagString
        newNode = New Node(selectedPath)
        selectedNode.Nodes.Add(newNode)

        '  Set common node properties
        newNode.Image = My.Resources.folder_closed_16x16
        newNode.ImageExpanded = My.Resources.folder_open_16x16
        ' The node path is its parent's path plus the new folder name.
        newNode.TagString = Path.Combine(currentPath, selectedPath)
        newNode.Style = ElementStyle1

        Return newNode
    End Function

    ''' <summary>
    ''' Creates a new directory in the folder of the selected node and adds a node for it.
    ''' </summary>
    ''' <param name="selectedNode">Folder node to add the new directory to.</param>
    Private Sub AddNewFolder(selectedNode As Node)
        Dim selectedPath As String = selectedNode.TagString
        Dim newFolderName As String = Paths.GenerateNewFolderName(selectedPath, My.Resources.UI_Strings.str_New_Folder)

        ' The directory is created before the node, so the node is added only if creation
        ' succeeds.
        Directory.CreateDirectory(Path.Combine(selectedPath, newFolderName))
        CreateNewNode(selectedNode, newFolderName)

    End Sub


    ''' <summary>
    ''' Replaces any existing model with the same filename. Its node is removed, its file deleted
    ''' and its open tab closed before the new item is created, so the folder does not keep an old
    ''' node for this file.
    ''' </summary>
    Private Sub AddNewCostModel(selectedNode As Node, selectedFilename As String, Optional ByVal costModelObj As CostModel = Nothing)
        Dim node As Node = Nothing
        Dim item As CostModelManagedItem = Nothing


        If String.IsNullOrEmpty(selectedFilename) Then
            Return
        End If

        node = SelectFileNode(selectedFilename)

        If node IsNot Nothing Then
            ' The old item is kept so its tab can still be matched by reference after the node is
            ' removed.
            item = CType(node.Tag, CostModelManagedItem)
            selectedNode.Nodes.Remove(node)
            Try
                ' A failed delete is ignored, and the new item is still added under the same
                ' filename.
                My.Computer.FileSystem.DeleteFile(selectedFilename)
            Catch ex As Exception
            End Try

            For Each tab As Object In SuperTabControl1.Tabs
                Dim superTabItem = TryCast(tab, SuperTabItem)
                If superTabItem IsNot Nothing AndAlso superTabItem.Tag Is item Then
                    superTabItem.Close()
                    Exit For
                End If
            Next
        End If

        item = New CostModelManagedItem(selectedFilename, costModelObj)

        ' Only a model created here gets the currency symbol from the string map. A model passed
        ' in keeps its own.
        If costModelObj Is Nothing Then
            item.CostModelItem.CurrencySymbol =
                DictionaryHelpers.RetrieveValueFromDictionary(Of String)(_global.StringMap, _currencyCharacterKey, GlobalSettings.CurrencyCharacterStatic)
        End If


        Dim newNode As New Node(Path.GetFileName(item.Filename))
        newNode.Tag = item
        newNode.Style = ElementStyle1
        selectedNode.Nodes.Add(newNode)

        AddHandler item.PropertyChanged, AddressOf costModel_PropertyChanged
        AddHandler item.CostModelItem.PropertyChanged, AddressOf costModelItem_PropertyChanged

        SetupCostModelEditor(item)

    End Sub


    Private Function SelectPathNodes(ByVal selectedPath As String, node As Node) As Node
        Dim foundNode As Node = Nothing

        If node IsNot Nothing AndAlso selectedPath IsNot Nothing Then
            Dim nodePath As String = node.TagString
            ' A path with an extension is treated as a file and reduced to its folder. For
            ' example, "...\Models\Sub\a.cm" searches for "...\Models\Sub". A folder name
            ' containing a dot is searched as itself when that folder exists.
            Dim folderPath As String = If(Not Directory.Exists(selectedPath) AndAlso Not String.IsNullOrEmpty(Path.GetExtension(selectedPath)), Path.GetDirectoryName(selectedPath), selectedPath)

            ' Folder paths compare case-insensitively. Only folder nodes are descended, depth
            ' first, and the first match wins.
            If String.Equals(nodePath.ToLowerInvariant(), folderPath.ToLowerInvariant()) Then
                foundNode = node
            Else
                For Each childNode As Object In node.Nodes
                    Dim child As Node = TryCast(childNode, Node)

                    If child Is Nothing Then
                        Continue For
                    End If

                    If TypeOf child.Tag Is String Then
                        foundNode = SelectPathNodes(selectedPath, child)

                        If foundNode IsNot Nothing Then
                            ' We found the child node with the given path, so we can return it.
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

        Return foundNode
    End Function

    Private Function SelectFileNode(ByVal selectedPath As String) As Node
        Dim foundNode As Node = Nothing

        If selectedPath IsNot Nothing Then
            Dim folderNode As Node = SelectPathNodes(selectedPath, costModelsNode)

            For Each childNode As Object In folderNode.Nodes
                Dim child As Node = TryCast(childNode, Node)

                If child IsNot Nothing Then
                    Dim managedItem = TryCast(child.Tag, CostModelManagedItem)

                    ' The file match is exact and case-sensitive, unlike the folder search.
                    If managedItem IsNot Nothing AndAlso String.Equals(managedItem.Filename, selectedPath) Then
                        foundNode = child
                        Exit For
                    End If
                End If
            Next
        End If

        Return foundNode
    End Function

    Private Sub SaveChildNodes(selectedNode As Node)
        Dim costModelManagedItem As CostModelManagedItem

        For Each childNode As Object In selectedNode.Nodes
            Dim child As Node = TryCast(childNode, Node)

            If child Is Nothing Then
                Continue For
            End If

            ' Folders are walked depth first, so every managed item in the whole subtree is saved.
            If TypeOf child.Tag Is String Then
                SaveChildNodes(child)
            End If

            costModelManagedItem = TryCast(child.Tag, CostModelManagedItem)

            If costModelManagedItem IsNot Nothing Then
                costModelManagedItem.Save()
            End If
        Next

    End Sub

    Private Function GetFileNodes(selectedNode As Node) As List(Of Node)
        Dim result As New List(Of Node)

        For Each childNode As Object In selectedNode.Nodes
            Dim child As Node = TryCast(childNode, Node)

            If child Is Nothing Then
                Continue For
            End If

            ' Collects file nodes from all nested folders. The popup uses this to count the files
            ' under a selected folder.
            If TypeOf child.Tag Is String Then
                Dim foundNodes As List(Of Node) = GetFileNodes(child)
                result.AddRange(foundNodes)
            End If

            If TypeOf child.Tag Is CostModelManagedItem Then
                result.Add(child)
            End If
        Next

        Return result
    End Function

    Private Sub UpdateHandlers()
        ' Tabs are copied first because closing a tab changes the collection being enumerated.
        Dim tabsToClose As New List(Of SuperTabItem)
        For Each tab As Object In SuperTabControl1.Tabs
            Dim item = TryCast(tab, SuperTabItem)
            If item Is Nothing Then
                Continue For
            End If
            tabsToClose.Add(item)
        Next

        For Each tabItem As SuperTabItem In tabsToClose
            tabItem.Close()
        Next

    End Sub

    Private Sub SetupCostModelEditor(costModelMngItem As CostModelManagedItem)
        If costModelMngItem Is Nothing Then Return
        ' Set the project metrics
        Dim costRule As CostRule

        ' Rules take the active project's metric units on every call, even when the tab is already
        ' open.
        For Each costRule In costModelMngItem.CostModelItem.CostRules
            costRule.ProjectMetricUnits = _global.ActiveProject.Metric
        Next
        ' Create a new tabitem and add the editor control
        Dim superTab As SuperTabItem

        For Each tab As Object In SuperTabControl1.Tabs
            Dim superTabItem = TryCast(tab, SuperTabItem)

            If superTabItem IsNot Nothing Then
                If superTabItem.Tag Is costModelMngItem Then
                    ' We already have one open... DO NOT Add a new one...select this tab
                    SuperTabControl1.SelectedTab = superTabItem
                    Return
                End If
            End If
        Next

        ' The new tab is appended after the existing ones. It is tagged with the item so it can be
        ' found and reselected later.
        superTab = SuperTabControl1.CreateTab(Path.GetFileName(costModelMngItem.Filename), SuperTabControl1.Tabs.Count)
        superTab.Tag = costModelMngItem
        costModelMngItem.SetupGrid()
        superTab.AttachedControl.Controls.Add(costModelMngItem.CostModelEditControl)
        'Need to do this to dock the dialog in place inside the tab page
        costModelMngItem.CostModelEditControl.Dock = DockStyle.Fill
        ' This should force the proper painting of the tab (background).
        SuperTabControl1.SelectedTab = superTab
        ' This IS important to do after the tab is selected.  It forces a fresh setup/binding
        costModelMngItem.SetupCostModelChangedHandlers()
        AddHandler SuperTabControl1.TabItemClose, AddressOf OnTabClose
    End Sub

    Private Sub ImportCostModel(selectedNode As Node)

        ' Import into the selected folder, or into the cost models folder.
        Dim targetPath As String = ProjectConstants.CostModelsPath

        ' Falls back to the cost models folder when no folder node is selected.
        If Not selectedNode Is Nothing AndAlso TypeOf selectedNode.Tag Is String Then
            targetPath = CStr(selectedNode.Tag)
        End If

        Dim dialogText As String = String.Format(My.Resources.UI_Strings.str_Cost_Model1, ProjectConstants.CostModelExtension)
        Dim openFilter As String = dialogText

        Dim selectedFiles As String() = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Cost_Models, openFilter, True)

        ' A cancelled dialog or an empty selection leaves the tree untouched. Otherwise the tree
        ' is rebuilt once, after all copies.
        If selectedFiles IsNot Nothing AndAlso selectedFiles.Length <> 0 Then
            For Each selectedFile As String In selectedFiles
                Dim filename = Path.GetFileNameWithoutExtension(selectedFile)
                ' Generate a new unique name by adding a value to it (if it already exists).
                Dim uniqFilename = Paths.GenerateNewFileName(targetPath, filename, ProjectConstants.CostModelExtension)
                File.Copy(selectedFile, Path.Combine(targetPath, uniqFilename))

            Next

            ' Refresh the node children
            costModelsNode.Nodes.Clear()
            CreateFilesFromFolder(ProjectConstants.CostModelsPath, costModelsNode)
        End If
    End Sub

    Private Sub AdvTree1_PopupOpen(sender As Object, e As EventArgs) Handles cm_cost_models.PopupOpen

        ' Only enable commands if there is just a single selected item

        Dim folderCount As Integer = 0
        Dim fileCount As Integer = 0
        Dim rootSelected As Boolean = False
        Dim totalFileCount As Integer = 0

        '
        ' Enable or disable new and import and add folder
        '
        For Each selectedItem As Object In AdvTree1.SelectedNodes
            Dim selectedNode As Node = TryCast(selectedItem, Node)
            If selectedNode Is Nothing Then
                Continue For
            End If
            If TypeOf selectedNode.Tag Is CostModelManagedItem Then ' Check for associated managed item
                fileCount = fileCount + 1
                totalFileCount = totalFileCount + 1
            End If
            If TypeOf selectedNode.Tag Is String Then
                folderCount = folderCount + 1
                ' Count the files in all sub folders
                totalFileCount += GetFileNodes(selectedNode).Count
            End If
            ' If the cost models node is selected then it cannot be renamed or deleted.
            If selectedNode Is costModelsNode Then
                rootSelected = True
            End If
        Next

        ' Only enable the new and import option when a single folder is selected and no cost model(s) are selected.
        cmi_new.Visible = (folderCount = 1) AndAlso (fileCount = 0)
        cmi_import.Visible = (folderCount = 1) AndAlso (fileCount = 0)
        cmi_add_folder.Visible = (folderCount = 1) AndAlso (fileCount = 0)

        cmi_save.Visible = True
        ' Open is hidden as soon as any folder is in the selection.
        cmi_open.Visible = (folderCount = 0)
        ' Rename needs exactly one selected node, either a file or a folder other than the root.
        cmi_rename.Visible = (AdvTree1.SelectedNodes.Count = 1) AndAlso Not rootSelected AndAlso (fileCount = 1 OrElse folderCount = 1)
        ' Delete is shown whenever the root is not selected, even with nothing selected.
        cmi_delete.Visible = Not rootSelected
        cmi_compare.Visible = False
    End Sub


    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_COST_MODEL_MANAGER_WINDOW)

    End Sub

    Private Sub AdvTree1_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs)
        Dim managedItem As CostModelManagedItem
        Dim targetNode As Node

        If e IsNot Nothing AndAlso e.DragNode IsNot Nothing Then

            ' A file node cannot be a drop target.
            If e.ParentNode IsNot Nothing AndAlso TypeOf e.ParentNode.Tag Is CostModelManagedItem Then
                e.AllowDrop = False
            End If

            managedItem = TryCast(e.DragNode.Tag, CostModelManagedItem)

            If managedItem Is Nothing Then
                Exit Sub
            End If
            ' A null parent means a drop at root level, which is treated as the cost models
            ' folder.
            targetNode = If(e.ParentNode Is Nothing, costModelsNode, e.ParentNode)

            If Not (targetNode.TagString Is Nothing OrElse managedItem.Filename Is Nothing) Then
                Dim newPath As String = Path.Combine(targetNode.TagString, New FileInfo(managedItem.Filename).Name)

                ' Blocks a drop when the target folder already holds a file of that name, so a
                ' move never overwrites. Dropping a file onto its own folder is blocked too,
                ' because the file itself exists there.
                If File.Exists(newPath) Then
                    e.AllowDrop = False
                End If
            End If
        End If

    End Sub

End Class
