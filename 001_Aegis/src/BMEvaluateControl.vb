' A WinForms control for evaluating rings against a block model: the user picks a Datamine block
' model file, a calculation mode, a default density and a set of attributes, then starts an
' evaluation and sees the results in a rings tree and a results grid. The input fields are bound
' to properties of a BlockModelEvaluateRingsController. Both evaluate buttons call
' Controller.EvaluateMeshes, and the controller's begun, completed and cleared events switch the
' progress bar, buttons and result panels. The attribute checklist mirrors the controller's
' attribute selection: every check change is sent to the controller through the ItemCheck handler,
' so the bulk selection buttons only toggle checks. Initialize must be called before the control
' is used.
Imports System.ComponentModel
Imports System.IO
Imports Aegis.Common
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Math.Units
Imports CalteNor

Public Class BMEvaluateControl
    Inherits BaseGlobalDisplayUnitsControl

#Region " Constructor "
    Public Sub Initialize(globalSettings As GlobalSettings, controller As BlockModelEvaluateRingsController)
        ' GlobalSettings must be assigned before Controller, because the Controller setter runs
        ' BindControls, which reads GlobalSettings.License; only License is null-conditional
        ' there, so a missing GlobalSettings would throw.
        Me.GlobalSettings = globalSettings
        Me.Controller = controller
        ' Runs after the setter has attached the ItemCheck handler, so checking every loaded
        ' attribute also selects each one in the controller.
        LoadAttributes()
        SetupDoubleInputs()
        EvaluationResultsGrid.DisplayBaseUnits = DisplayBaseUnits
        EvaluationResultsGrid.Initialize()
    End Sub
#End Region

#Region " Initialization "
    Public Sub SetupDoubleInputs()
        '
        ' Setup specific bounds for display of BM evaluation results
        '
        ControlExtensions.Initialize(dui_default_density, New DensityConverter(4), 4, 5, DisplayBaseUnits, 3)

        ' Sets a lower bound for the density input, in base units.
        dui_default_density.MinBaseValue = 0.1
    End Sub

    Public Sub BindControls()

        ' Each binding is cleared before it is added again because BindControls runs on every
        ' Controller assignment, and WinForms rejects a second binding to the same control
        ' property.
        textbox_path.DataBindings.Clear()
        textbox_path.DataBindings.Add(New Binding("Text", Controller, "BlockModelPath", False, DataSourceUpdateMode.OnPropertyChanged))
        dui_default_density.DataBindings.Clear()
        dui_default_density.DataBindings.Add(New Binding("Value", Controller, "DefaultDensity", False, DataSourceUpdateMode.OnPropertyChanged))
        calculationCombobox.DataBindings.Clear()
        calculationCombobox.DataBindings.Add(New Binding("SelectedIndex", Controller, "CalculationMode", False, DataSourceUpdateMode.OnPropertyChanged))

        evaluateUACButton.DataBindings.Clear()
        evaluateUACButton.DataBindings.Add(New Binding("Enabled", Controller, "UACButtonEnabled", False, DataSourceUpdateMode.OnPropertyChanged))
        textbox_name.DataBindings.Clear()
        textbox_name.DataBindings.Add(New Binding("Text", Controller, "EvaluationName", False, DataSourceUpdateMode.OnPropertyChanged))

        ' Handlers are removed before they are added so that repeated BindControls calls leave
        ' exactly one subscription; both evaluate buttons share one handler.
        RemoveHandler evaluateUACButton.Click, AddressOf OnEvaluateButtonClick
        RemoveHandler evaluateButton.Click, AddressOf OnEvaluateButtonClick
        AddHandler evaluateUACButton.Click, AddressOf OnEvaluateButtonClick
        AddHandler evaluateButton.Click, AddressOf OnEvaluateButtonClick

        RemoveHandler btn_browse.Click, AddressOf OnFindPatternFileClicked
        RemoveHandler textbox_path.Validated, AddressOf ValidatedTextboxPath
        AddHandler btn_browse.Click, AddressOf OnFindPatternFileClicked
        AddHandler textbox_path.Validated, AddressOf ValidatedTextboxPath

        RemoveHandler calculationCombobox.SelectedIndexChanged, AddressOf SelectedIndexChanged
        RemoveHandler AttributesListBox.ItemCheck, AddressOf OnCheckedListboxAttributesItemCheck
        RemoveHandler DisplayRingsTree.SelectedItemChanged, AddressOf DisplayRingsTreeSelectedItemChanged
        AddHandler calculationCombobox.SelectedIndexChanged, AddressOf SelectedIndexChanged
        AddHandler AttributesListBox.ItemCheck, AddressOf OnCheckedListboxAttributesItemCheck
        AddHandler DisplayRingsTree.SelectedItemChanged, AddressOf DisplayRingsTreeSelectedItemChanged

        ' Without a designer license that allows block model evaluation, mode 2 is forced and the
        ' mode selector is hidden. Setting SelectedIndex raises SelectedIndexChanged, which was
        ' attached above, so the panels for mode 2 are shown.
        If Not (GlobalSettings.License?.CurrentDesignerLicense IsNot Nothing AndAlso GlobalSettings.License.CurrentDesignerLicense.BlockModelEvaluation) Then
            calculationCombobox.SelectedIndex = 2
            evaluationTypePanel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clears a grid container by marking every row except the insert row as deleted and then
    ''' purging them. A null container is ignored.
    ''' </summary>
    Private Sub SetActiveGridRowsForDeletion(container As GridContainer)
        If container Is Nothing Then
            Return
        End If

        For Each gridRow As GridRow In container.Rows
            If gridRow.IsInsertRow Then
                Continue For
            End If
            ' and delete row
            gridRow.IsDeleted = True
        Next

        container.PurgeDeletedRows()
    End Sub


#End Region

#Region " Properties "

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Controller As BlockModelEvaluateRingsController
        Get
            Return _controller
        End Get
        Set(value As BlockModelEvaluateRingsController)
            ' Assigning the same instance again does nothing, which skips needless rebinding.
            If _controller Is value Then Return
            ' The old controller is detached first so that its evaluation events stop updating
            ' this control.
            If _controller IsNot Nothing Then
                RemoveHandler _controller.EvaluationBegun, AddressOf OnEvaluationBegun
                RemoveHandler _controller.EvaluationCompleted, AddressOf OnEvaluationCompleted
                RemoveHandler _controller.EvaluationCleared, AddressOf OnEvaluationCleared
            End If
            _controller = value
            If _controller IsNot Nothing Then
                AddHandler _controller.EvaluationBegun, AddressOf OnEvaluationBegun
                AddHandler _controller.EvaluationCompleted, AddressOf OnEvaluationCompleted
                AddHandler _controller.EvaluationCleared, AddressOf OnEvaluationCleared
            End If
            BindControls()
        End Set
    End Property
    Private _controller As BlockModelEvaluateRingsController


#End Region

#Region " Evaluation "
    Private Sub OnEvaluateButtonClick(sender As Object, e As EventArgs)
        ' The work done depends on the controller's CalculationMode, not on which button was
        ' clicked.
        Controller.EvaluateMeshes()
    End Sub

    Private Sub OnFindPatternFileClicked(sender As Object, e As EventArgs)
        Dim filter As String = ProjectConstants.ConstructExtensionFilter(ProjectConstants.SupportedExtensions.Datamine)
        Dim files As String() = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_block_model_file, filter, False)
        If files Is Nothing OrElse files.Length = 0 Then
            Return
        End If
        ' Only the first selected file is used. Its path is stored lower-cased and the attribute
        ' list is reloaded from it.
        If File.Exists(files(0)) Then
            Controller.BlockModelPath = files(0).ToLower
            LoadAttributes()
        End If
    End Sub

    Private Sub ValidatedTextboxPath(sender As Object, e As EventArgs)
        ' The typed path reaches Controller.BlockModelPath through the OnPropertyChanged binding,
        ' so by validation time the controller already has the new path to load from.
        LoadAttributes()
    End Sub

    Private Sub SelectedIndexChanged(sender As Object, e As EventArgs)
        ' All mode-specific panels are hidden first and then shown for the chosen mode. Any index
        ' other than 1 or 2 leaves them all hidden.
        attributesPanel.Visible = False
        attributesLabel.Visible = False
        patternParametersPanel.Visible = False
        patternParametersLabelPanel.Visible = False
        evaluateUACPanel.Visible = False
        evaluateButtonPanel.Visible = False
        defaultDensityParameter.Visible = False

        Select Case calculationCombobox.SelectedIndex
            Case 1
                attributesPanel.Visible = True
                attributesLabel.Visible = True
                patternParametersPanel.Visible = True
                patternParametersLabelPanel.Visible = True
                evaluateUACPanel.Visible = True
                defaultDensityParameter.Visible = True
            Case 2
                attributesPanel.Visible = False
                attributesLabel.Visible = False
                patternParametersPanel.Visible = False
                patternParametersLabelPanel.Visible = False
                evaluateButtonPanel.Visible = True
                defaultDensityParameter.Visible = True
                evaluateButton.Enabled = True
        End Select
        ' Results from the previous mode are removed from the grid whenever the mode changes.
        SetActiveGridRowsForDeletion(EvaluationResultsGrid.PrimaryGrid)
        panel_all.Invalidate(True)
    End Sub

    Private Sub OnEvaluationCleared(sender As Object, e As EventArgs)
        ringPropertiesLabel.Visible = False
        ringPropertiesPanel.Visible = False
        progressBarPanel.Visible = False
        panel_all.Invalidate(True)

    End Sub
    Private Sub OnCheckedListboxAttributesItemCheck(sender As Object, e As ItemCheckEventArgs)
        ' ItemCheck fires before the item's state changes, so e.NewValue, not the list's current
        ' state, decides whether the attribute is selected or deselected.
        If e.NewValue = CheckState.Checked Then
            Controller.SelectAttribute(AttributesListBox.Items(e.Index).ToString)
        Else
            Controller.DeselectAttribute(AttributesListBox.Items(e.Index).ToString)
        End If
    End Sub

    Private Sub DisplayRingsTreeSelectedItemChanged(sender As Object, e As EventArgs)
        ' The tree's highlighted object is stored on the controller, and the grid then activates
        ' the matching row.
        Controller.HighlightedObject = DisplayRingsTree.GetHighlightedObject()

        EvaluationResultsGrid.SetActiveItem(Controller.HighlightedObject)
    End Sub

    ''' <summary>
    ''' Loads the available value attributes from the block model file
    ''' </summary>
    Private Sub LoadAttributes()
        Dim loaded As Boolean
        ' The controller reloads its attribute list from the current path, and the checklist is
        ' rebuilt from that list. For example, a null or empty list leaves the checklist empty and
        ' disables the three selection buttons. Otherwise every item is checked, which selects
        ' every attribute in the controller through ItemCheck.
        Controller.LoadAttributes()
        AttributesListBox.Items.Clear()
        loaded = Controller.BlockModelAttributes IsNot Nothing AndAlso Controller.BlockModelAttributes.Count > 0
        If loaded Then
            AttributesListBox.Items.AddRange(Controller.BlockModelAttributes.ToArray())
            SetChecked(True)
        End If

        SelectAllButton.Enabled = loaded
        SelectNoneButton.Enabled = loaded
        InvertSelectionButton.Enabled = loaded
    End Sub

    ''' <summary>
    ''' Sets the checked state of all attribute listbox items
    ''' </summary>
    Private Sub SetChecked(value As Boolean)
        For index As Integer = 0 To AttributesListBox.Items.Count - 1
            AttributesListBox.SetItemChecked(index, value)
        Next
    End Sub

    Private Sub OnEvaluationBegun(sender As Object, e As EventArgs)
        calculationCombobox.Enabled = False
        ' Only the button for the current mode is disabled. OnEvaluationCompleted re-enables the
        ' same one, and the mode selector is locked until completion so the mode cannot change in
        ' between.
        Select Case Controller.CalculationMode
            Case 1
                evaluateUACButton.Enabled = False
            Case 2
                evaluateButton.Enabled = False
        End Select
        Cursor = Cursors.WaitCursor
        calculationProgressBar.Style = ProgressBarStyle.Marquee
        calculationProgressBar.StatusText = My.Resources.UI_Strings.str_Evaluating_Rings
        progressBarPanel.Visible = True
    End Sub
#End Region

#Region "Completion "
    Private Sub OnEvaluationCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        calculationProgressBar.StatusText = String.Empty
        calculationProgressBar.Style = ProgressBarStyle.Continuous
        calculationCombobox.Enabled = True
        progressBarPanel.Visible = False
        Cursor = Cursors.Default
        Select Case Controller.CalculationMode
            Case 1
                evaluateUACButton.Enabled = True
            Case 2
                evaluateButton.Enabled = True
        End Select
        ' A null e is treated as success. On error the message is shown and the results panels
        ' stay as they were; otherwise the finished evaluation is handed to both the tree and the
        ' grid.
        If e IsNot Nothing AndAlso e.Error IsNot Nothing Then
            MessageBox.Show(Me, e.Error.Message, My.Resources.UI_Strings.str_An_Error_Occurred, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'the calculations are complete so set the displayed assays and evaluation
            DisplayRingsTree.BlockModelEvaluation = Controller.BlockModelEvaluation
            EvaluationResultsGrid.BME = Controller.BlockModelEvaluation
            ringPropertiesPanel.Visible = True
            ringPropertiesLabel.Visible = True
        End If

    End Sub
#End Region

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        ' Attributes that are already selected are skipped, so only unchecked items change and
        ' raise ItemCheck. The checklist holds the same strings that LoadAttributes copied from
        ' BlockModelAttributes, which IndexOf relies on.
        For Each attribute As String In Controller.BlockModelAttributes
            If Controller.SelectedBlockModelAttributes.Contains(attribute) Then
                Continue For
            End If
            AttributesListBox.SetItemChecked(AttributesListBox.Items.IndexOf(attribute), True)
        Next
    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        ' The loop runs over a copy, because each uncheck raises ItemCheck, which calls
        ' DeselectAttribute and may change the collection being iterated.
        For Each attr As String In Controller.SelectedBlockModelAttributes.ToList()
            AttributesListBox.SetItemChecked(AttributesListBox.Items.IndexOf(attr), False)
        Next
    End Sub

    Private Sub InvertSelectionButton_Click(sender As Object, e As EventArgs) Handles InvertSelectionButton.Click
        For Each attribute As String In Controller.BlockModelAttributes
            ' Each item's check is flipped according to the controller's selection. For example,
            ' with attributes A, B and C where only A is selected, A is unchecked and B and C are
            ' checked, and each change reaches the controller through ItemCheck.
            AttributesListBox.SetItemChecked(AttributesListBox.Items.IndexOf(attribute), Not (Controller.SelectedBlockModelAttributes.Contains(attribute)))
        Next
    End Sub
End Class
