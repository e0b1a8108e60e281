' Edits the blast timing of the project's active scenario through a grid and a plan view that
' share one interaction object, so a selection, delay edit, undo or redo in either reaches both.
' Toolbar buttons and checkboxes are data-bound either to the lazily built controller's entry-mode
' and column flags or to the plan view's display settings. The Settings property pushes one
' settings object into the grid, the view and the controller together. A backup of the scenario's
' blasts is taken at construction: closing with any result but OK offers to discard and revert
' from it, while OK refreshes the scenario's blast charge lists.
Imports calmeZo.Utilities
Imports calmeZo.UI.Controls
Imports UUBase.Common
Imports UUBase.Common.Misc
Partial Public Class TimingManager
    Inherits ChildFormSuperClass
    Implements IParentForm

#Region "Properties"
    ''' <summary>
    ''' Snapshot of the scenario's blasts, taken before Setup runs. When it is Nothing, the closing
    ''' code skips the discard prompt.
    ''' </summary>
    Dim ScenarioBackUp As ScenarioBlastsBackup
    Dim ActiveRingset As RingSet
    Dim ActiveScenario As Scenario

    ''' <summary>
    ''' Backing field written only by the Settings setter, so the grid, the view and the controller
    ''' always hold the same settings object.
    ''' </summary>
    Dim _settings As TimingManagerSettings
    ''' <summary>
    ''' Created on first read of Controller. That first read can come from inside the Settings
    ''' setter.
    ''' </summary>
    Dim _Controller As TimingManagerController

#End Region

#Region "Initialization"
    ''' <summary>Timing of the active scenario's blasts; a backup of them is kept so that a cancel reverts the edits.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        ' Setup reads _global, which this class does not declare, so the base constructor must run
        ' before Setup.
        MyBase.New(globalSettings)
        InitializeComponent()
        ActiveScenario = globalSettings.ActiveProject.ActiveScenario
        ActiveRingset = ActiveScenario.ActiveRingSet
        ' Taking the backup before Setup and before the form is shown means it reflects the blasts
        ' as they were before any edit made here.
        ScenarioBackUp = New ScenarioBlastsBackup(ActiveScenario)
        ' Setup binds to designer controls, so it must run after InitializeComponent.
        Setup()
    End Sub

    ''' <summary>
    ''' Assigning Settings first matters: the setter stores _settings, hands its grid and view
    ''' settings to the two controls, then reads Controller. That read builds the controller with
    ''' the same settings, because _settings is already stored by then.
    ''' </summary>
    Public Sub Setup()

        TimingGrid.GlobalSettings = _global
        Settings = _global.ActiveProject.DisplaySettings.TimingManager
        AddHandler TimingGrid.SettingsButtonPressed, AddressOf TimingManager_OpenSettingsClicked
        PlanViewControl.GlobalSettings = _global

        ' Both controls get the same interaction object, which is how an edit in the grid shows up
        ' in the plan view and the reverse.
        PlanViewControl.InteractionObject = Controller.InteractionObject
        AddHandler PlanViewControl.EditTimingOfActiveHole, AddressOf This_Edit_Timing_Of_Active_Hole_Event_Handler
        TimingGrid.InteractionObject = Controller.InteractionObject

        ' Clear before Add lets Setup run again. A control refuses a second binding for a property
        ' that is already bound.
        btn_time_by_charge.DataBindings.Clear()
        ' With OnPropertyChanged, each change of Checked is written to the controller at once
        ' rather than when the control loses focus.
        btn_time_by_charge.DataBindings.Add(New Binding("Checked",
                                           Controller,
                                           "TimingByCharge",
                                           True, DataSourceUpdateMode.OnPropertyChanged))


        btn_time_by_hole.DataBindings.Clear()
        btn_time_by_hole.DataBindings.Add(New Binding("Checked",
                                          Controller,
                                          "TimingByHole",
                                          True, DataSourceUpdateMode.OnPropertyChanged))

        btn_time_by_priming_point.DataBindings.Clear()
        btn_time_by_priming_point.DataBindings.Add(New Binding("Checked",
                                                   Controller,
                                                   "TimingByPrimingPoint",
                                                   True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_hole_length_column_in_grid.DataBindings.Clear()
        chk_show_hole_length_column_in_grid.DataBindings.Add(New Binding("Checked",
                                                             Controller,
                                                             "ShowHoleLengthColumn",
                                                             True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_charge_length_column_in_grid.DataBindings.Clear()
        chk_show_charge_length_column_in_grid.DataBindings.Add(New Binding("Checked",
                                                               Controller,
                                                               "ShowChargeLengthColumn",
                                                               True, DataSourceUpdateMode.OnPropertyChanged))
        chk_show_slot_column_in_grid.DataBindings.Clear()
        chk_show_slot_column_in_grid.DataBindings.Add(New Binding("Checked",
                                                      Controller,
                                                      "ShowSlotColumn",
                                                      True, DataSourceUpdateMode.OnPropertyChanged))
        ' These bindings hold the DisplaySettings instance that exists now, so they must be made
        ' after Settings has replaced the view's display settings above.
        btn_realistic_view.DataBindings.Clear()
        btn_realistic_view.DataBindings.Add(New Binding("Checked", PlanViewControl.DisplaySettings, "isRealisticMode", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_relative_view.DataBindings.Clear()
        btn_relative_view.DataBindings.Add(New Binding("Checked", PlanViewControl.DisplaySettings, "isRelativeCollarMode", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_relative_hole_view.DataBindings.Clear()
        btn_relative_hole_view.DataBindings.Add(New Binding("Checked", PlanViewControl.DisplaySettings, "isRelativeHoleMode", True, DataSourceUpdateMode.OnPropertyChanged))
        ' Undo and redo are enabled only while the controller reports actions available to undo or
        ' redo.
        btn_undo.DataBindings.Add(New Binding("Enabled", Controller, "UndoableActionsAvailable", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_redo.DataBindings.Add(New Binding("Enabled", Controller, "RedoableActionsAvailable", True, DataSourceUpdateMode.OnPropertyChanged))

        ' GRID DISPLAY
        chk_show_compass_in_view.DataBindings.Clear()
        chk_show_compass_in_view.DataBindings.Add(New Binding("Checked",
                                                  PlanViewControl.DisplaySettings,
                                                  "ShowCompassLayer",
                                                  True, DataSourceUpdateMode.OnPropertyChanged))

        ' The compass checkbox, like the scale checkbox and the grid button below, is usable only
        ' while the view is in realistic mode.
        chk_show_compass_in_view.DataBindings.Add(New Binding("Enabled",
                                                  PlanViewControl.DisplaySettings,
                                                  "isRealisticMode",
                                                  True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_scale_in_view.DataBindings.Clear()
        chk_show_scale_in_view.DataBindings.Add(New Binding("Enabled",
                                                PlanViewControl.DisplaySettings,
                                                "isRealisticMode",
                                                True, DataSourceUpdateMode.OnPropertyChanged))
        chk_show_scale_in_view.DataBindings.Add(New Binding("Checked",
                                                PlanViewControl.DisplaySettings,
                                                "ShowScaleLayer",
                                                True, DataSourceUpdateMode.OnPropertyChanged))

        btn_show_view_grid.DataBindings.Clear()
        btn_show_view_grid.DataBindings.Add(New Binding("Checked",
                                            PlanViewControl.DisplaySettings,
                                            "ShowGridLayer",
                                            True, DataSourceUpdateMode.OnPropertyChanged))

        btn_show_view_grid.DataBindings.Add(New Binding("Enabled",
                                            PlanViewControl.DisplaySettings,
                                            "isRealisticMode",
                                            True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub



    ''' <summary>
    ''' The getter creates a default settings object on first use and routes it through the setter,
    ''' so the controls and the controller receive it too.
    ''' </summary>
    Public Property Settings As TimingManagerSettings
        Get
            If _settings Is Nothing Then
                Me.Settings = New TimingManagerSettings
            End If
            Return _settings
        End Get
        Set(value As TimingManagerSettings)
            ' Assigning the same instance again does nothing, so nothing is re-pushed to the grid,
            ' the view or the controller.
            If value IsNot _settings Then
                _settings = value
                TimingGrid.DisplaySettings = _settings.GridSettings
                PlanViewControl.DisplaySettings = _settings.ViewSettings
                ' This line can create the controller. No recursion follows, because _settings was
                ' stored one step earlier and the controller's constructor reads that.
                Me.Controller.Settings = _settings
            End If
        End Set
    End Property

    Private Sub btn_view_settings_Click(sender As Object, e As EventArgs) Handles btn_view_settings.Click
        ' The view settings form is shown non-modally through ShowChildForm and edits the current
        ' Settings object.
        Dim settingsForm As TimingManagerSettingsForm = TimingManagerSettingsForm.CreateViewSettingsForm(_global, Settings)
        ShowChildForm(settingsForm)
    End Sub

    Private Sub btn_timing_table_settings_Click(sender As Object, e As EventArgs) Handles btn_timing_table_settings.Click
        Dim settingsForm As TimingManagerSettingsForm = TimingManagerSettingsForm.CreateGridSettingsForm(_global, Settings)
        ShowChildForm(settingsForm)
    End Sub

    Private Sub btn_time_by_mode_LinkClicked(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles SuperTooltip1.MarkupLinkClick
        Select Case e.HRef
            Case My.Resources.UI_Strings.str_Timing_Entry_Mode
        End Select
    End Sub

#End Region
    ''' <summary>
    ''' DialogResult is set before Close because OnFormClosing chooses between keeping and reverting
    ''' the edits by this value.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_undo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_undo.Click
        ' Undo and redo go through the shared interaction object. The buttons are enabled through
        ' the controller's UndoableActionsAvailable and RedoableActionsAvailable bindings.
        Controller.InteractionObject.Undo()
    End Sub

    Private Sub btn_redo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_redo.Click
        Controller.InteractionObject.Redo()
    End Sub

#Region "Timing Entry Mode"

    Private Sub btn_time_by_hole_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_time_by_hole.Click
        ' The handler only changes the controller's mode. The checked state of the three
        ' entry-mode buttons follows from their TimingBy bindings.
        Controller.UpdateTimingEntryMode(TimingGridSettings.GridLevelDetail.Hole)
    End Sub

    Private Sub btn_time_by_charge_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_time_by_charge.Click
        Controller.UpdateTimingEntryMode(TimingGridSettings.GridLevelDetail.Charge)

    End Sub

    Private Sub btn_time_by_priming_point_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_time_by_priming_point.Click
        Controller.UpdateTimingEntryMode(TimingGridSettings.GridLevelDetail.PrimingPoint)

    End Sub

#End Region

    ''' <summary>
    ''' Built on first read from Settings and the active project. Every later read returns the same
    ''' controller, so the interaction object stays shared.
    ''' </summary>
    Public ReadOnly Property Controller As TimingManagerController
        Get
            If _Controller Is Nothing Then
                _Controller = New TimingManagerController(Settings, _global.ActiveProject)
            End If
            Return _Controller
        End Get
    End Property

#Region "Close"
    ''' <summary>
    ''' The base handler runs first. Interaction-object events are then suspended for the rest of
    ''' closing, and the branch that keeps the form open turns them back on.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        PlanViewControl.InteractionObject.SuspendRaisingEvents = True
        If Not Me.DialogResult = DialogResult.OK Then
            ' The prompt appears only when the backup reports a changed blast. With no change, a
            ' cancel closes without reverting.
            If ScenarioBackUp IsNot Nothing AndAlso ScenarioBackUp.BlastChanged Then
                ' Choosing OK in the discard dialog restores the blasts from the backup and lets
                ' the close go on.
                If Dialogs.CustomMessageBox.ShowDiscardChangesDialog(Me, My.Resources.UI_Strings.str_Blast).Result = Modules.ButtonPressed.OK Then
                    RevertControlChanges()
                Else
                    ' Any other answer cancels the close, so the edits and the form stay as they
                    ' were.
                    e.Cancel = True
                    PlanViewControl.InteractionObject.SuspendRaisingEvents = False
                    Return
                End If
            End If
        ElseIf _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso Not _global.ActiveProject.ActiveScenario Is Nothing Then
            If _global.ActiveProject.ActiveScenario.ActiveBlast IsNot Nothing Then
                _global.ActiveProject.ActiveScenario.UpdateBlastsChargeList()
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Does nothing without a backup. Otherwise it passes two flags to the backup's revert.
    ''' </summary>
    Private Sub RevertControlChanges()
        If ScenarioBackUp IsNot Nothing Then
            ScenarioBackUp.RevertFormChanges(True, True)
        End If
    End Sub

    Private Sub ShowViewportMeshOptions(sender As Object, e As EventArgs) Handles btn_show_wireframes.Click
        ' Using disposes the mesh dialog once its modal session ends. The dialog works on the
        ' project's CAD mesh collection.
        Using SelectCADMeshes As New ViewportMeshOptions(_global.ActiveProject.CADMeshes)
            SelectCADMeshes.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Unchecks all three position-mode buttons, so that after each click handler below only the
    ''' clicked button is checked.
    ''' </summary>
    Private Sub ModeButtonHelper()
        btn_realistic_view.Checked = False
        btn_relative_view.Checked = False
        btn_relative_hole_view.Checked = False
    End Sub
    ''' <summary>
    ''' Example: clicking this button clears all three mode buttons, checks this one and sets
    ''' TruePositions. The relative buttons do the same with their own mode.
    ''' </summary>
    Private Sub btn_realistic_view_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_realistic_view.Click
        ModeButtonHelper()
        btn_realistic_view.Checked = True
        PlanViewControl.DisplaySettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions
    End Sub

    Private Sub btn_relative_view_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_relative_view.Click
        ModeButtonHelper()
        btn_relative_view.Checked = True
        PlanViewControl.DisplaySettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
    End Sub

    Private Sub btn_relative_hole_view_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_relative_hole_view.Click
        ModeButtonHelper()
        btn_relative_hole_view.Checked = True
        PlanViewControl.DisplaySettings.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeHoles
    End Sub

#Region "Keys"

    ''' <summary>
    ''' Ctrl+Z and Ctrl+Y are caught at form level, before any child control sees them. The base
    ''' result is still returned, so the key is not consumed here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData.HasFlag(Keys.Control) Then
            ' Only the Control bit is masked off. Ctrl+Shift+Z leaves Z with Shift, which matches
            ' neither case, so nothing happens.
            Select Case keyData And Not Keys.Control
                Case Keys.Z
                    Controller.InteractionObject.Undo()
                Case Keys.Y
                    Controller.InteractionObject.Redo()
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub TimingManager_KeyDown(sender As Object, e As KeyEventArgs)
        ' ModifierKeys is compared by equality, so only Control held alone counts. Ctrl+Shift+Z
        ' does nothing here.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.Z Then
            Controller.InteractionObject.Undo()
        ElseIf System.Windows.Forms.Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.Y Then
            Controller.InteractionObject.Redo()
        End If
        ' Any key pressed with Control alone is marked handled, including keys other than Z and Y.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
            e.Handled = True
        End If
    End Sub


#End Region

#Region "Properties"

    ''' <summary>
    ''' Built from the form's Right and Bottom edges, in the same coordinates as its Location.
    ''' </summary>
    Public ReadOnly Property BottomRight As System.Drawing.Point Implements IParentForm.BottomRight
        Get
            Return New System.Drawing.Point(Me.Right, Me.Bottom)
        End Get
    End Property

    Public Property ControlsEnabled As Boolean Implements IParentForm.ControlsEnabled
#End Region

#Region "Subs"
    ''' <summary>
    ''' Lowercase because the interface declares it that way. It only forwards to the base Focus.
    ''' </summary>
    Public Sub focus() Implements IParentForm.focus
        MyBase.Focus()
    End Sub

    Public Sub Save() Implements IParentForm.Save


    End Sub
    ''' <summary>
    ''' Holds only the most recently shown child form. Each ShowChildForm call overwrites it.
    ''' </summary>
    Dim HoleTimingChildForm As ChildFormSuperClass

    ''' <summary>
    ''' A disposed child is ignored. Otherwise it is shown non-modally and owned by this form, so it
    ''' stays above this form and closes with it.
    ''' </summary>
    Public Sub ShowChildForm(child As ChildFormSuperClass) Implements IParentForm.ShowChildForm
        If Not child.IsDisposed Then
            HoleTimingChildForm = child
            HoleTimingChildForm.Show(Me)
        End If

    End Sub
#End Region
#Region "Toolbar"

    ''' <summary>
    ''' Raised by the grid's settings button. The grid settings form opens modally and is disposed
    ''' once closed.
    ''' </summary>
    Private Sub TimingManager_OpenSettingsClicked()
        Dim timingManagerSettingsForm As TimingManagerSettingsForm = TimingManagerSettingsForm.CreateGridSettingsForm(_global, _settings)
        timingManagerSettingsForm.ShowDialog(Me)
        timingManagerSettingsForm.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for a delay in milliseconds. An empty or unparseable entry leaves every delay
    ''' unchanged.
    ''' </summary>
    Private Sub This_Edit_Timing_Of_Active_Hole_Event_Handler()
        Dim strResult As String
        strResult = Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_new_delay_value_ms, _
                      My.Resources.UI_Strings.str_Delay_Time1, "", False)

        If Not String.IsNullOrEmpty(strResult) Then
            Dim tempDouble As Double
            ' TryParse uses the current culture. For example, "12.5" gives 12.5 where the period
            ' is the decimal separator, and that value is applied to every selected delay.
            If Double.TryParse(strResult, tempDouble) Then
                Controller.InteractionObject.UpdateSelectedDelays(tempDouble)
            End If
        End If
    End Sub
#End Region
End Class
