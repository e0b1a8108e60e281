#Region "Imports"
Imports Aegis.Common
Imports Aegis.ProjectConstants
Imports DevComponents.AdvTree
#End Region

Partial Public Class CostModelManager
    Inherits ChildFormSuperClass

#Region "Button Handlers"

    ''' <summary>
    ''' Handles the Add Cost Rules -> Detonator/Explosive/Primer buttons.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CostMetricsAddDatabaseItem(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_add_explosive.Click, btn_add_primer.Click
        'Get selected rules to add
        Dim databaseItemType As SelectDatabaseItemsForm.DatabaeItemType = SelectDatabaseItemsForm.DatabaeItemType.Detonator
        ' Any sender other than the explosive or primer button keeps the Detonator type.
        If sender Is btn_add_explosive Then databaseItemType = SelectDatabaseItemsForm.DatabaeItemType.Explosive
        If sender Is btn_add_primer Then databaseItemType = SelectDatabaseItemsForm.DatabaeItemType.Primer

        Dim rulesToAdd As New List(Of CostRule)
        ' The dialog receives rulesToAdd, and only what the list holds after ShowDialog returns is
        ' added.
        Dim selectRulesToAddUI As New SelectDatabaseItemsForm(_global, databaseItemType, rulesToAdd)
        selectRulesToAddUI.ShowDialog(Me)

        'Iterate through the selected cost rules and add them to the current cost model
        Dim invalidRules As New List(Of CostRule)
        If rulesToAdd IsNot Nothing AndAlso rulesToAdd.Count > 0 Then
            ' The tab is checked only when rules were selected; without a cost model tab the
            ' selection is dropped with no message.
            Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag, CostModelManagedItem)
            If activeCostModel Is Nothing Then
                Exit Sub
            End If
            For Each newRule As CostRule In rulesToAdd
                ' Duplicates are found by CompareCostRules, not by reference, so an equal rule
                ' from the database is rejected.
                If activeCostModel.CostModelItem.CostRules.Contains(newRule, New CompareCostRules) Then
                    invalidRules.Add(newRule)
                Else
                    activeCostModel.CostModelItem.CostRules.Add(newRule)
                End If
            Next
        End If

        ' One message covers all rejected duplicates, and the rules that were not duplicates stay
        ' added.
        If invalidRules.Count > 0 Then
            MessageBox.Show(My.Resources.UI_Strings.str_Some_of_the_cost_rules_could_not_be,
                            My.Resources.UI_Strings.str_Cannot_add_duplicate_items,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub 'CostMetricsAddDatabaseItem

    ''' <summary>
    ''' Handles Add Cost Rules -> Add Cost Rule
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_add_cost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add_cost.Click
        Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag,
                                                         CostModelManagedItem)
        ' Without a cost model tab selected, the button does nothing.
        If activeCostModel IsNot Nothing Then
            activeCostModel.CostModelItem.AddNewCostItem()
        End If
    End Sub 'btn_add_cost_Click

    ''' <summary>
    ''' Handles Add Cost Rules -> Add Cost Rules From Scenario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_scenario_costs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_scenario_costs.Click
        Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag, CostModelManagedItem)
        ' Without a cost model tab selected, nothing is fetched or added.
        If activeCostModel Is Nothing Then Exit Sub
        Dim rulesNeeded As List(Of CostRule) =
            CostModel.GetCostRulesNeededForScenario(_global.ActiveProject.ActiveScenario)
        Dim comparer As New CompareCostRules
        Dim missingRules As New List(Of CostRule)
        For Each rule As CostRule In rulesNeeded
            If Not activeCostModel.CostModelItem.CostRules.Contains(rule, comparer) Then
                missingRules.Add(rule)
            End If
        Next
        ' The messages are informational only; in both cases missingRules is empty, so the
        ' AddRange below leaves the model unchanged.
        If rulesNeeded Is Nothing OrElse rulesNeeded.Count = 0 Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_The_scenario_does_not_contain_any1,
                            My.Resources.UI_Strings.str_No_cost_rules_to_add, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf missingRules.Count = 0 Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_cost_model_cannot_contain_multiple1, My.Resources.UI_Strings.str_No_cost_rules_to_add, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        'Only add the cost rules that the cost model does not contain yet
        activeCostModel.CostModelItem.CostRules.AddRange(missingRules)
    End Sub 'btn_scenario_costs_Click

    ''' <summary>
    ''' Handles Add Cost Rules -> Add Cost Rules From Project
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_project_costs_Click(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs) Handles btn_project_costs.Click
        Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag, CostModelManagedItem)
        ' Without a cost model tab selected, nothing is fetched or added.
        If activeCostModel Is Nothing Then Exit Sub
        Dim rulesNeeded As List(Of CostRule) =
            CostModel.GetCostRulesNeededForProject(_global.ActiveProject)
        Dim comparer As New CompareCostRules
        Dim missingRules As New List(Of CostRule)
        For Each rule As CostRule In rulesNeeded
            If Not activeCostModel.CostModelItem.CostRules.Contains(rule, comparer) Then
                missingRules.Add(rule)
            End If
        Next
        ' The messages are informational only; in both cases missingRules is empty, so the
        ' AddRange below leaves the model unchanged.
        If rulesNeeded Is Nothing OrElse rulesNeeded.Count = 0 Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_The_project_does_not_contain_any, My.Resources.UI_Strings.str_No_cost_rules_to_add, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf missingRules.Count = 0 Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_cost_model_cannot_contain_multiple, My.Resources.UI_Strings.str_No_cost_rules_to_add, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        'Only add the cost rules that the cost model does not contain yet
        activeCostModel.CostModelItem.CostRules.AddRange(missingRules)
    End Sub 'btn_project_costs_Click

    ''' <summary>
    ''' Handles the Remove Cost Rules button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_remove_cost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove_cost.Click
        Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag, CostModelManagedItem)

        If activeCostModel Is Nothing Then
            Exit Sub
        Else
            activeCostModel.RemoveSelected()
        End If
    End Sub 'btn_remove_cost_Click

    ''' <summary>
    ''' Handles Close All button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_close_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close_all.Click
        UpdateHandlers()
    End Sub 'btn_close_all_Click

    ''' <summary>
    ''' Handles the Import Cost Model button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_import_cost_model_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_import_cost_model.Click
        ' The import goes into the cost models folder (the root node).
        ImportCostModel(costModelsNode)
    End Sub 'btn_import_cost_model_Click

#End Region

#Region "Form Utilities"

    ''' <summary>
    ''' Handles the Closing event of the form and also gives the user opportunities to
    ''' save any open cost model.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CostModelManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        'Close all tabs; if the user keeps any of them open, do not close the form
        UpdateHandlers()
        ' UpdateHandlers (closing every tab) can leave tabs open, and any remaining tab keeps the form open.
        If Me.SuperTabControl1.Tabs.Count > 0 Then
            e.Cancel = True
        End If

    End Sub 'CostModelManager_FormClosing

    ''' <summary>
    ''' Handles closing of form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CostModelManager_FormClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub 'CostModelManager_FormClosed

#End Region

#Region "Save Handling"

    ''' <summary>
    ''' Handles Save All button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_save_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_all.Click
        ' Save All starts at the root cost models node, so every loaded model under it is covered.
        SaveChildNodes(costModelsNode)
    End Sub 'btn_save_all_Click

    ''' <summary>
    ''' Saves the cost model of the selected tab.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SaveSelectedCostModel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim activeCostModel As CostModelManagedItem = TryCast(Me.SuperTabControl1.SelectedTab.Tag, CostModelManagedItem)
        If activeCostModel IsNot Nothing Then
            activeCostModel.Save()
        End If
    End Sub 'SaveSelectedCostModel

    ''' <summary>
    ''' Handles right-click Save commands.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmi_save_Click(sender As System.Object, e As System.EventArgs) Handles cmi_save.Click

        'Save all of selected Nodes
        For Each selectedNode In Me.AdvTree1.SelectedNodes
            Dim nodeInstance As Node = TryCast(selectedNode, Node)
            If nodeInstance Is Nothing Then Continue For
            ' A cost model node saves its own item, while a String tag marks a folder that
            ' SaveTreeNode saves with its contents.
            If TypeOf nodeInstance.Tag Is CostModelManagedItem Then
                CType(nodeInstance.Tag, CostModelManagedItem).Save()
            End If
            If TypeOf nodeInstance.Tag Is String Then
                SaveChildNodes(nodeInstance)
            End If
        Next
    End Sub 'cmi_save_Click

    ''' <summary>
    ''' Saves the cost model of the selected tab under a new file name.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmi_save_as_Click(sender As System.Object, e As System.EventArgs)
        Dim activeCostModel As CostModelManagedItem =
            TryCast(Me.SuperTabControl1.SelectedTab.Tag,
                    CostModelManagedItem)
        ' An invalid cost model stops Save As before the file dialog opens.
        If activeCostModel Is Nothing OrElse Not activeCostModel.CheckValidityOfCostModel() Then Exit Sub
        Dim saveFile As String =
            UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Directory,
                                             String.Format(My.Resources.UI_Strings.str_Cost_Model1,
                                                           ProjectConstants.CostModelExtension),
                                             UUBase.Common.files.Paths.GenerateNewFileName(ProjectConstants.CostModelsPath,
                                                                                    IO.Path.GetFileNameWithoutExtension(activeCostModel.Filename),
                                                                                    ProjectConstants.CostModelExtension),
                                             ProjectConstants.CostModelsPath)
        If Not String.IsNullOrEmpty(saveFile) Then
            'Find the node corresponding to this cost model
            'Determine the relative path in the browser item tree matching
            'the folder selected in the file dialog box

            Dim saveNode As Node = SelectPathNodes(IO.Path.GetDirectoryName(saveFile),
                                                        costModelsNode)

            If saveNode Is Nothing Then
                ' If no node exists yet, the tree is read again from the folders and searched;
                ' Nothing here means the file lies outside the cost model tree.
                saveNode = SelectPathNode(saveFile)
            End If
            If saveNode Is Nothing Then
                Dim result As DialogResult =
                    MessageBox.Show(My.Resources.UI_Strings.str_Cost_Model_is_being_saved_outside_of,
                                    My.Resources.UI_Strings.str_Outside_of_Cost_Model_Directory,
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                ' OK confirms saving outside the cost model directory, while Cancel leaves
                ' everything unchanged.
                If result = Windows.Forms.DialogResult.OK Then
                    'create the new cost model
                    Dim newCostModel As New CostModelManagedItem(saveFile, _
                                                                           activeCostModel.CostModelItem)
                End If
            Else
                ' Inside the tree, the save is done against the node that matches the chosen
                ' folder.
                HandleSaveAs(saveNode, saveFile, activeCostModel.CostModelItem)
            End If
        End If

    End Sub 'cmi_save_as_Click

    ''' <summary>
    ''' Save As inside the tree: a copy of the model becomes a new model of that file under the
    ''' folder node (replacing one of the same file) and is written.
    ''' </summary>
    Private Sub HandleSaveAs(saveNode As Node, saveFile As String, model As CostModel)
        AddNewCostModel(saveNode, saveFile, model.Clone())
        Dim savedNode As Node = SelectFileNode(saveFile)
        If savedNode IsNot Nothing Then CType(savedNode.Tag, CostModelManagedItem).Save()
    End Sub

    ''' <summary>
    ''' Handles deletion of selected cost models.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DeleteCostModel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_delete.Click

        'Confirm that the user wants to delete the selected cost model
        Dim message As String
        Dim folderCount As Integer
        Dim selectedCostModels As New List(Of CostModelManagedItem)
        folderCount = 0
        For Each selectedNode In Me.AdvTree1.SelectedNodes
            ' Folder nodes only count toward the message, while cost model nodes are also kept for
            ' closing their tabs.
            If TypeOf selectedNode Is Node Then
                Dim nodeInstance As Node = CType(selectedNode, Node)
                If TypeOf nodeInstance.Tag Is CostModelManagedItem Then
                    selectedCostModels.Add(CType(nodeInstance.Tag, CostModelManagedItem))
                End If
                If TypeOf nodeInstance.Tag Is String Then
                    folderCount += 1
                End If
            End If
        Next
        ' This message is kept only when no cost model or folder node is selected; every other
        ' count pair gets its own message below.
        message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the14

        If (selectedCostModels.Count = 1 AndAlso folderCount = 0) OrElse _
        (selectedCostModels.Count = 0 AndAlso folderCount = 1) Then
            ' With exactly one item selected, the message names it by the text of the tree's
            ' SelectedNode.
            message = String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete, Me.AdvTree1.SelectedNode.Text)
        ElseIf selectedCostModels.Count = 1 AndAlso folderCount = 1 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the13
        ElseIf selectedCostModels.Count > 1 AndAlso folderCount = 1 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the12
        ElseIf selectedCostModels.Count = 1 AndAlso folderCount > 1 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the11
        ElseIf selectedCostModels.Count > 1 AndAlso folderCount > 1 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the10
        ElseIf selectedCostModels.Count > 1 AndAlso folderCount = 0 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the9
        ElseIf selectedCostModels.Count = 0 AndAlso folderCount > 1 Then
            message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the8
        End If

        ' Button2 makes No the default; No and Cancel both leave every file, node and tab
        ' untouched.
        Dim userChoice As DialogResult =
            MessageBox.Show(message, My.Resources.UI_Strings.str_Delete1,
                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        If userChoice = Windows.Forms.DialogResult.Yes Then
            'Delete the files and folders of the selected nodes
            Dim deletedNodes As New List(Of Node)
            For Each selectedNode In Me.AdvTree1.SelectedNodes
                Dim nodeInstance As Node = TryCast(selectedNode, Node)
                If nodeInstance Is Nothing Then Continue For
                If TypeOf nodeInstance.Tag Is String Then
                    ' A String tag marks a folder node whose TagString is the directory path; the
                    ' folder is deleted with all of its contents.
                    IO.Directory.Delete(nodeInstance.TagString, True)
                Else
                    ' Any node without a String tag is treated as a cost model node and its file
                    ' is deleted by Filename.
                    Dim cmFilename As String = CType(nodeInstance.Tag, CostModelManagedItem).Filename
                    If IO.File.Exists(cmFilename) Then
                        IO.File.Delete(cmFilename)
                    End If
                End If
                ' The node is queued for removal even when its file no longer exists on disk.
                deletedNodes.Add(nodeInstance)
            Next
            For Each deletedNode In deletedNodes
                If deletedNode Is Nothing Then
                    Continue For
                Else
                    deletedNode.Parent.Nodes.Remove(deletedNode)
                End If
            Next
            'If a deleted cost model is loaded, close its tab
            Dim locatedTabItem As New List(Of DevComponents.DotNetBar.SuperTabItem)
            ' Tabs are collected first and closed in a second pass, so the Tabs collection is not
            ' changed while it is being enumerated.
            For Each tabObject In Me.SuperTabControl1.Tabs
                Dim tab As DevComponents.DotNetBar.SuperTabItem = TryCast(tabObject, DevComponents.DotNetBar.SuperTabItem)
                If tab Is Nothing Then Continue For
                Dim activeCostModel As CostModelManagedItem = TryCast(tab.Tag, CostModelManagedItem)
                If activeCostModel Is Nothing Then Continue For
                ' Only tabs of directly selected cost model nodes are matched; models inside a
                ' deleted folder are not in selectedCostModels.
                If selectedCostModels.Contains(activeCostModel) Then
                    locatedTabItem.Add(tab)
                End If
            Next
            For Each locatedTab As DevComponents.DotNetBar.SuperTabItem In locatedTabItem
                locatedTab.Close()
            Next
        Else
            Exit Sub
        End If

    End Sub 'DeleteCostModel

#End Region

End Class 'CostModelManager
