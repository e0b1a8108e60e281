''' <summary>
''' Lets the user pick a saved cost model from a tree and apply it to the active scenario. Clicking
''' a node previews that model's rules in a read-only grid and enables OK only for a cost model
''' node. OK or a double-click builds new scenario costs from the selected model and closes the
''' form. Cancel, or OK with nothing selected, closes without changing the scenario.
''' </summary>
Public Class CostModelSelector

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The saved cost models, folders first, as the manager lists them.
        CostModelTree1.CreateFilesFromFolder(ProjectConstants.CostModelsPath, CostModelTree1.costModelsNode)
    End Sub

    Public Sub TreeNodeClicked(sender As Object, e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles CostModelTree1.NodeClick
        Dim managedItem As CostModelManagedItem = Nothing

        managedItem = TryCast(e.Node.Tag, CostModelManagedItem)

        If managedItem IsNot Nothing Then
            CostModelSupergrid1.SetDataSource(managedItem.CostModelItem.CostRules, managedItem.CostModelItem)
            ' Set on every click so the preview never edits the saved model's rules.
            CostModelSupergrid1.SuperGridControl1.PrimaryGrid.ReadOnly = True
        End If

        ' Folder nodes carry no CostModelManagedItem tag, so they hide the preview and disable OK.
        btn_ok.Enabled = (managedItem IsNot Nothing)
        CostModelSupergrid1.Visible = (managedItem IsNot Nothing)

    End Sub

    Public Sub TreeNodeDoubleClick(sender As Object, e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles CostModelTree1.NodeDoubleClick
        SelectCostModelAndClose()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        SelectCostModelAndClose()
    End Sub

    Public Sub SelectCostModelAndClose()
        If CostModelTree1.AdvTree1.SelectedNode IsNot Nothing Then
            Dim managedItem As CostModelManagedItem = TryCast(CostModelTree1.AdvTree1.SelectedNode.Tag, CostModelManagedItem)

            ' A selected folder node leaves the form open and the scenario unchanged.
            If managedItem IsNot Nothing Then
                ' Replaces the active scenario's applied costs with ones built from the chosen
                ' model.
                _global.ActiveProject.ActiveScenario.CostsApplied = New ScenarioCosts(_global.ActiveProject.ActiveScenario, managedItem.CostModelItem)
                Me.Close()

            End If
        Else
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub btn_help_Click(sender As Object, e As EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SELECT_COST_MODEL_WINDOW)
    End Sub
End Class
