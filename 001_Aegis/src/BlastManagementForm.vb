' Hosts a plan view, a ring view and a blast colour tree that all work on the single interaction
' object held by the view model, so blast edits from buttons, tree events or Ctrl shortcuts go
' through that object. The constructor builds the view model before LoadComponent wires bindings
' and event handlers, because the wiring reads the view model's settings and interaction object.
' On closing, OK finalizes the edits; any other close reverts them, first asking to discard when
' undoable actions exist. Settings and mesh windows open as non-modal child forms through
' ShowChildForm.
Imports calmeZo.UI.Controls.Dialogs

Public Class BlastManagementForm
    Implements IParentForm

#Region "Declarations"
    ''' <summary>
    ''' Created once in the constructor; it holds the display settings, the interaction object and
    ''' the undo, redo and availability flags that every handler below relies on.
    ''' </summary>
    Private _viewModel As BlastManagementFormViewModel
#End Region
#Region "Initialization"
    ''' <summary>The blast management window of the project's active scenario and ring set.</summary>
    Public Sub New(globalSettings As GlobalSettings, project As Project)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' Must run after InitializeComponent, so the controls exist, and before LoadComponent,
        ' which dereferences the view model's Settings and InteractionObject.
        _viewModel = New BlastManagementFormViewModel(globalSettings, project)
        LoadComponent()
    End Sub

    Private Sub LoadComponent()
        With Me
            ' Lets the form see key events before the focused child control does.
            .KeyPreview = True
            ' The tree starts on the active scenario and ring set;
            ' cb_scenario_SelectedIndexChanged initializes it again whenever the scenario changes.
            tree_blastColor.Initialize(_viewModel.InteractionObject.ActiveScenario, _viewModel.InteractionObject.ActiveRingset)
            PlanViewControl.GlobalSettings = _global
            .PlanViewControl.DisplaySettings = _viewModel.Settings.PlanViewSettings
            ' The plan view gets the same InteractionObject instance that the tree handlers and
            ' buttons call into.
            .PlanViewControl.InteractionObject = _viewModel.InteractionObject

            .RingViewControl.GlobalSettings = _global
            RingViewControl.DisplaySettings = _viewModel.Settings.RingViewSettings
            RingViewControl.InteractionObject = _viewModel.InteractionObject

            ' Existing Checked bindings are cleared before adding, because WinForms throws when
            ' the same control property is bound twice.
            btn_realistic_view.DataBindings.Clear()
            ' OnPropertyChanged writes a change to Checked back into PlanViewSettings immediately,
            ' not only when the button loses focus.
            btn_realistic_view.DataBindings.Add(New System.Windows.Forms.Binding("Checked", _viewModel.Settings.PlanViewSettings, BlastManagementPlanViewSettings.PI_IS_REALISTIC, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_relative_view.DataBindings.Clear()
            btn_relative_view.DataBindings.Add(New System.Windows.Forms.Binding("Checked", _viewModel.Settings.PlanViewSettings, BlastManagementPlanViewSettings.PI_IS_RELATIVE_COLLAR, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_relative_hole_view.DataBindings.Clear()
            btn_relative_hole_view.DataBindings.Add(New System.Windows.Forms.Binding("Checked", _viewModel.Settings.PlanViewSettings, BlastManagementPlanViewSettings.PI_IS_RELATIVE_HOLE, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

            ' The other bindings are added without clearing, so LoadComponent is run only once per
            ' form. The property names are strings, so they must match the view model's property
            ' names exactly or the binding fails when it is added.
            btn_undo.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", _viewModel, "UndoableActionsAvailable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_redo.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", _viewModel, "RedoableActionsAvailable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_assign_to_selected_blast.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", _viewModel, "SelectedChargesAvailable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_merge_blasts.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", _viewModel, "BlastsAvailable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            btn_delete_blast.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", _viewModel, "BlastsAvailable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

            ' Two-way binding: a change on either side updates the other.
            tree_blastColor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedIndex", _viewModel, "SelectedIndex", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

            ' The combo is filled and its selection set before its SelectedIndexChanged handler is
            ' attached, so this initial selection doesn't re-initialize the tree.
            cb_scenario.Initialize(_viewModel.InteractionObject.ActiveProject.Scenarios)
            cb_scenario.SelectedObject = _viewModel.InteractionObject.ActiveScenario

            AddHandler tree_blastColor.BlastNodeColorChanged, AddressOf tree_blastColor_BlastNodeColorChanged
            AddHandler tree_blastColor.BlastClearRequested, AddressOf tree_blastColor_BlastClearRequested
            AddHandler tree_blastColor.BlastAssignRequested, AddressOf tree_blastColor_BlastAssignRequested
            AddHandler tree_blastColor.BlastRemoveRequested, AddressOf tree_blastColor_BlastRemoveRequested
            AddHandler tree_blastColor.BlastShowRequested, AddressOf tree_blastColor_BlastShowRequested
            AddHandler tree_blastColor.BlastHideRequested, AddressOf tree_blastColor_BlastHideRequested
            AddHandler tree_blastColor.BlastHideOthersRequested, AddressOf tree_blastColor_BlastHideOthersRequested
            AddHandler tree_blastColor.BlastMergeRequested, AddressOf tree_blastColor_BlastMergeRequested
            AddHandler tree_blastColor.BlastNameChanged, AddressOf tree_blastColor_BlastNameChanged
            AddHandler tree_blastColor.SelectionChanged, AddressOf tree_blastColor_SelectionChanged

            AddHandler tree_blastColor.ActiveRingSetChangeRequested, AddressOf tree_blastColor_ActiveRingSetChanged
            AddHandler cb_scenario.SelectedIndexChanged, AddressOf cb_scenario_SelectedIndexChanged

            ' Ring set changes raised by the view model flow back into the tree through
            ' lbh_ActiveRingSetChanged, the opposite direction from
            ' tree_blastColor_ActiveRingSetChanged.
            AddHandler _viewModel.ActiveRingSetChanged, AddressOf lbh_ActiveRingSetChanged
        End With
    End Sub

#End Region
    ''' <summary>
    ''' The three view buttons act as one radio group: all are cleared, this one is checked, and the
    ''' plan view's hole positioning mode is set to true positions.
    ''' </summary>
    Private Sub btn_realistic_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_realistic_view.Click
        UncheckViewButtons()
        btn_realistic_view.Checked = True
        _viewModel.Settings.PlanViewSettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions
    End Sub

    ''' <summary>
    ''' The same pattern selects relative positions with the true slot.
    ''' </summary>
    Private Sub btn_relative_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_relative_view.Click
        UncheckViewButtons()
        btn_relative_view.Checked = True
        _viewModel.Settings.PlanViewSettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
    End Sub

    ''' <summary>
    ''' The same pattern selects relative hole positions.
    ''' </summary>
    Private Sub btn_relative_hole_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_relative_hole_view.Click
        UncheckViewButtons()
        btn_relative_hole_view.Checked = True
        _viewModel.Settings.PlanViewSettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeHoles
    End Sub
#Region "Handlers"
    ''' <summary>
    ''' DialogResult is set before Close because OnFormClosing uses it to choose between
    ''' FinalizeChanges and RevertChanges.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel leads to the revert path in OnFormClosing, which may ask about discarding edits and
    ''' keep the form open.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' The button is enabled only while UndoableActionsAvailable is true, through the binding set
    ''' in LoadComponent.
    ''' </summary>
    Private Sub btn_undo_Click(sender As Object, e As EventArgs) Handles btn_undo.Click
        _viewModel.InteractionObject.Undo()
    End Sub

    Private Sub btn_redo_Click(sender As Object, e As EventArgs) Handles btn_redo.Click
        _viewModel.InteractionObject.Redo()
    End Sub

    ''' <summary>
    ''' The settings form receives the same Settings object the views display, and it opens
    ''' non-modal through ShowChildForm.
    ''' </summary>
    Private Sub btn_rs_view_settings_Click(sender As Object, e As EventArgs) Handles btn_rs_view_settings.Click
        Dim bmsf As BlastManagementSettingsForm = BlastManagementSettingsForm.CreatePlanViewSettingsForm(_global, _viewModel.Settings)
        ShowChildForm(bmsf)
    End Sub
    ''' <summary>
    ''' The mesh list comes from _global.ActiveProject, not from the project passed to the
    ''' constructor.
    ''' </summary>
    Private Sub btn_show_wireframes_click(sender As System.Object, e As System.EventArgs) Handles btn_show_wireframes.Click
        Dim vpmo As New ViewportMeshOptions(_global.ActiveProject.CADMeshes)
        ShowChildForm(vpmo)
    End Sub
    ''' <summary>
    ''' Runs when the assign button's text changes and recalculates the layout of rc_general to
    ''' match the new caption.
    ''' </summary>
    Private Sub tree_blastColor_TextChanged(sender As System.Object, e As System.EventArgs) Handles btn_assign_to_selected_blast.TextChanged
        rc_general.RecalcLayout()
    End Sub

    ''' <summary>
    ''' Acts on the interaction object's current selections; the button is enabled only while
    ''' SelectedChargesAvailable is true.
    ''' </summary>
    Private Sub btn_assign_selected_blast_Click(sender As System.Object, e As System.EventArgs) Handles btn_assign_to_selected_blast.Click
        _viewModel.InteractionObject.AssignSelectedChargesToSelectedBlast()
    End Sub

    Private Sub btn_merge_blasts_Click(sender As System.Object, e As System.EventArgs) Handles btn_merge_blasts.Click
        ' The dialog is built around the currently selected blast, and the Using block disposes it
        ' even on the early Exit Sub.
        Using bms As New BlastMultiSelectionForm(_global, _viewModel.InteractionObject.ActiveScenario, _viewModel.InteractionObject.SelectedBlast, My.Resources.UI_Strings.str_MergeBlasts, My.Resources.UI_Strings.str_Merge1)
            bms.ShowDialog(Me)
            ' Nothing here means no blasts were chosen, so no merge happens.
            If bms.SelectedBlasts Is Nothing Then Exit Sub
            _viewModel.InteractionObject.MergeBlasts(_viewModel.InteractionObject.SelectedBlast, bms.SelectedBlasts)
        End Using
    End Sub
    Private Sub btn_add_blast_Click(sender As System.Object, e As System.EventArgs) Handles btn_add_blast.Click
        ' AddNewBlast returns the created blast, which then becomes the tree's selection.
        tree_blastColor.SelectedBlast = _viewModel.InteractionObject.AddNewBlast()
    End Sub

    Private Sub btn_delete_blast_Click(sender As System.Object, e As System.EventArgs) Handles btn_delete_blast.Click
        ' Removes the interaction object's selected blast; the button is enabled only while
        ' BlastsAvailable is true.
        _viewModel.InteractionObject.RemoveBlast(_viewModel.InteractionObject.SelectedBlast)
    End Sub
    Private Sub btn_help_Click(sender As System.Object, e As System.EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_MANGE_BLASTS)
    End Sub
#End Region
#Region "Handlers Tree"
    ''' <summary>
    ''' Used by the view button clicks so that exactly one view mode stays checked.
    ''' </summary>
    Private Sub UncheckViewButtons()
        btn_realistic_view.Checked = False
        btn_relative_view.Checked = False
        btn_relative_hole_view.Checked = False
    End Sub

    ''' <summary>
    ''' After a colour change the view model is refreshed explicitly, which no other tree handler
    ''' does.
    ''' </summary>
    Private Sub tree_blastColor_BlastNodeColorChanged(sender As Object, e As BlastColorTreeControl.BlastColorChangedEventArgs)
        _viewModel.InteractionObject.ChangeBlastColor(e.Blast, e.Color)
        _viewModel.Refresh()
    End Sub
    Private Sub tree_blastColor_BlastClearRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.UnassignAllChargesFromBlast(e.Blast)
    End Sub
    Private Sub tree_blastColor_BlastAssignRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.AssignSelectedChargesToBlast(e.Blast)
    End Sub
    Private Sub tree_blastColor_BlastRemoveRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.RemoveBlast(e.Blast)
    End Sub
    Private Sub tree_blastColor_BlastShowRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.ShowBlast(e.Blast)
    End Sub
    Private Sub tree_blastColor_BlastHideRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.HideBlast(e.Blast)
    End Sub
    Private Sub tree_blastColor_BlastHideOthersRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        _viewModel.InteractionObject.HideAllOtherBlasts(e.Blast)
    End Sub
    ''' <summary>
    ''' Same flow as the merge button, except the blast of the tree node raising the event is the
    ''' target instead of SelectedBlast.
    ''' </summary>
    Private Sub tree_blastColor_BlastMergeRequested(sender As Object, e As BlastColorTreeControl.BlastChangeEventArgs)
        Using bms As New BlastMultiSelectionForm(_global, _viewModel.InteractionObject.ActiveScenario, e.Blast, My.Resources.UI_Strings.str_MergeBlasts, My.Resources.UI_Strings.str_Merge1)
            bms.ShowDialog(Me)
            If bms.SelectedBlasts Is Nothing Then Exit Sub
            _viewModel.InteractionObject.MergeBlasts(e.Blast, bms.SelectedBlasts)
        End Using
    End Sub
    Private Sub tree_blastColor_BlastNameChanged(sender As Object, e As BlastColorTreeControl.BlastNameChangeEventArgs)
        _viewModel.InteractionObject.ChangeBlastName(e.Blast, e.NewName)
    End Sub
    ''' <summary>
    ''' The tree's selection is copied into the interaction object, which the button commands then
    ''' read as SelectedBlast.
    ''' </summary>
    Private Sub tree_blastColor_SelectionChanged(sender As System.Object, e As System.EventArgs)
        _viewModel.InteractionObject.SelectedBlast = tree_blastColor.SelectedBlast
    End Sub
    Private Sub tree_blastColor_ActiveRingSetChanged(sender As Object, e As BlastColorTreeControl.RingsetChangeEventArgs)
        ' Ring set changes go from the tree into the interaction object; lbh_ActiveRingSetChanged
        ' carries view model changes back into the tree.
        _viewModel.InteractionObject.ActiveRingset = e.RingSet
    End Sub
    Private Sub cb_scenario_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        ' The scenario is set first, so the tree initialization on the next line reads the new
        ' scenario and the ring set that goes with it.
        _viewModel.InteractionObject.ActiveScenario = cb_scenario.SelectedObject
        tree_blastColor.Initialize(_viewModel.InteractionObject.ActiveScenario, _viewModel.InteractionObject.ActiveRingset)
    End Sub
    Private Sub lbh_ActiveRingSetChanged(sender As Object, e As EventArgs)
        tree_blastColor.ActiveRingSet = _viewModel.InteractionObject.ActiveRingset
    End Sub
#End Region

#Region "Forms events"
    ''' <summary>
    ''' Every close that isn't OK, including the window's close box, reverts. With undoable actions,
    ''' Yes suspends the interaction object's events and disposes both views before the revert; any
    ''' other answer cancels the close and keeps the edits. The base runs first, so FormClosing
    ''' subscribers are notified before this decision.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            If _viewModel.UndoableActionsAvailable Then

                Select Case CustomMessageBox.ShowDiscardChangesDialog(Me, My.Resources.UI_Strings.str_Blasts).Result
                    Case calmeZo.UI.Controls.Modules.ButtonPressed.Yes
                        _viewModel.InteractionObject.SuspendRaisingEvents = True
                        PlanViewControl.Dispose()
                        RingViewControl.Dispose()
                    Case Else
                        e.Cancel = True
                        Exit Sub
                End Select

                _viewModel.RevertChanges()

            Else

                _viewModel.RevertChanges()

            End If
        Else

            ' Only the OK path keeps the edits.
            _viewModel.FinalizeChanges()
        End If
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Runs after both the OK and the revert path.
        _viewModel.UpdateActiveBlasts()
    End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Both scenes are zoomed to fit once the base has raised Load.
        Me.PlanViewControl.Scene.ZoomFit()
        Me.RingViewControl.Scene.ZoomFit()
    End Sub
#End Region

#Region "Keyboard"
    ''' <summary>
    ''' Ctrl plus a digit on the top row or keypad assigns the selected charges to the blast at that
    ''' index; Ctrl+Z and Ctrl+Y undo and redo. Only Control is masked off, so Ctrl+Shift+3 leaves
    ''' Shift|D3, which matches no case and does nothing. The base result is always returned, so
    ''' this method never marks a key handled itself.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData.HasFlag(Keys.Control) Then
            Dim pressedKey As Keys = keyData And Not Keys.Control
            Dim d As Blast = Nothing

            Select Case pressedKey
                Case Keys.D0, Keys.NumPad0
                    d = _viewModel.InteractionObject.BlastAtIndex(0)
                Case Keys.D1, Keys.NumPad1
                    d = _viewModel.InteractionObject.BlastAtIndex(1)
                Case Keys.D2, Keys.NumPad2
                    d = _viewModel.InteractionObject.BlastAtIndex(2)
                Case Keys.D3, Keys.NumPad3
                    d = _viewModel.InteractionObject.BlastAtIndex(3)
                Case Keys.D4, Keys.NumPad4
                    d = _viewModel.InteractionObject.BlastAtIndex(4)
                Case Keys.D5, Keys.NumPad5
                    d = _viewModel.InteractionObject.BlastAtIndex(5)
                Case Keys.D6, Keys.NumPad6
                    d = _viewModel.InteractionObject.BlastAtIndex(6)
                Case Keys.D7, Keys.NumPad7
                    d = _viewModel.InteractionObject.BlastAtIndex(7)
                Case Keys.D8, Keys.NumPad8
                    d = _viewModel.InteractionObject.BlastAtIndex(8)
                Case Keys.D9, Keys.NumPad9
                    d = _viewModel.InteractionObject.BlastAtIndex(9)
                Case Keys.Z
                    _viewModel.InteractionObject.Undo()
                Case Keys.Y
                    _viewModel.InteractionObject.Redo()
            End Select

            ' d stays Nothing for Z, Y, unmatched keys, or when BlastAtIndex returns Nothing, and
            ' then nothing is assigned.
            If d IsNot Nothing Then
                _viewModel.InteractionObject.AssignSelectedChargesToBlast(d)
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region
#Region "IParentForm"
    ReadOnly Property BottomRight As System.Drawing.Point Implements IParentForm.BottomRight
        Get
            ' Right and Bottom are the form's outer edges in its parent's coordinates, which are
            ' screen coordinates for a top-level form.
            Return New System.Drawing.Point(Right, Bottom)
        End Get
    End Property
    ''' <summary>
    ''' Auto-implemented property for IParentForm; it isn't read anywhere in this class.
    ''' </summary>
    Property ControlsEnabled As Boolean Implements IParentForm.ControlsEnabled
    Public Sub focus() Implements IParentForm.focus
        MyBase.Focus()
    End Sub

    Public Sub Save() Implements IParentForm.Save
    End Sub

    ''' <summary>
    ''' Holds only the most recently shown child; showing another replaces the reference without
    ''' closing the earlier one.
    ''' </summary>
    Private _childForm As ChildFormSuperClass
    Public Sub ShowChildForm(ByVal child As ChildFormSuperClass) Implements IParentForm.ShowChildForm
        ' A disposed child cannot be shown, so it is ignored and _childForm keeps its previous
        ' value.
        If child.IsDisposed Then
            Exit Sub
        Else
            _childForm = child
        End If

        ' Show(Me) opens the child non-modal, with this form as its owner.
        _childForm.Show(Me)

    End Sub
#End Region

End Class
