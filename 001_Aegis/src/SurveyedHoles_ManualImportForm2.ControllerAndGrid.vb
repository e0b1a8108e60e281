' Drives the manual surveyed-hole entry window: the form passes user actions to a controller that
' is created on first use, and reacts to the controller's property and row events by refreshing
' the ring view, the entry grid and the OK button. When the form is shown, it loads the pooled
' hole meshes into the ring view, hands the active scenario to the controller and starts in collar
' entry. A second Shown handler then selects the copy of the ring set chosen at opening. Colour
' choices and charge options are kept in the global string map under keys built from the form's
' name. OK and a confirmed Cancel set a flag so that FormClosing skips its unsaved-edit prompt.
Imports Aegis.Base
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports UU_CAD
Imports UUBase.Common
Imports UUBase.Common.BindingList

Partial Public Class SurveyedHoles_ManualImportForm2
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChangedNotification
    Implements IParentForm

#Region "Private fields"

    ''' <summary>
    ''' Four mesh pools shared by the ring view (filled on Shown) and the 3-D viewport (filled in
    ''' CadViewport_LoadHoleMeshes); both add them in the order collar, rotation, length,
    ''' collar-and-length.
    ''' </summary>
    Private _collarHolePool As List(Of AegisMesh)
    Private _lengthHolePool As List(Of AegisMesh)
    Private _rotationHoleMeshPool As List(Of AegisMesh)
    Private _collarAndLengthHolePool As List(Of AegisMesh)

    ''' <summary>
    ''' Set just before Close by OK and a confirmed Cancel, so FormClosing closes without asking
    ''' again; while it is False, any other close asks first if data was edited.
    ''' </summary>
    Private _forceFormClose As Boolean
    ''' <summary>
    ''' True once any grid row changes; cleared when the controller reports a NewScenario change, so
    ''' only edits made in the current scenario trigger the discard prompts.
    ''' </summary>
    Private _dataEdited As Boolean

    ''' <summary>
    ''' String-map keys, built in the constructor from the form's Name.
    ''' </summary>
    Private _plannedHoleColorStringKey As String
    Private _surveyedHoleColorStringKey As String
    Private _chargingStringMapID As String
    Private _chargePositionsStringMapID As String

    ''' <summary>
    ''' Backing fields that change only through the colour property setters, so the PropertyChanging
    ''' and PropertyChanged events always fire.
    ''' </summary>
    Private _cadPlannedHoleColor As Drawing.Color
    Private _cadSurveyedHoleColor As Drawing.Color

#End Region

    ''' <summary>
    ''' Manual entry of surveyed holes, into a copy of the active scenario; ringSet is the ring set
    ''' chosen at opening (its copy in the new scenario is selected once the form is shown).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        _collarHolePool = New List(Of AegisMesh)
        _lengthHolePool = New List(Of AegisMesh)
        _rotationHoleMeshPool = New List(Of AegisMesh)
        _collarAndLengthHolePool = New List(Of AegisMesh)
        ' The choices OK and the colour pickers keep in the settings' string map, under the window's name
        ' (as the isosurface windows keep theirs).
        _plannedHoleColorStringKey = Name & ".PlannedHoleColor"
        _surveyedHoleColorStringKey = Name & ".SurveyedHoleColor"
        ' NameOf yields only the member name, so a form named F stores its charge choice under
        ' "F.CopyCharges" and its charge positions under "F.ChargePositions".
        _chargingStringMapID = Name & "." & NameOf(SurveyedHoles_ManualImport_Controller.CopyCharges)
        _chargePositionsStringMapID = Name & "." & NameOf(SurveyedHoles_ManualImport_Controller.ChargePositions)
        ' Reading Controller here creates it and attaches the form's handlers before anything else
        ' can raise controller events.
        Controller.GlobalSettings = globalSettings
        HoleLayoutControl1.ControlGlobalSettings = globalSettings
        populate_scenarioslist()

        ' Shown handlers run in the order they are added: this one sets SourceScenario and the
        ' entry type, so the lambda below runs only after the controller has its source scenario.
        AddHandler Shown, AddressOf SurveyedHoles_ManualImportForm_Shown
        AddHandler Shown, Sub(sender, e)
                              ' With no ring set passed in, or no new scenario yet, the
                              ' controller's own selection is kept.
                              If ringSet Is Nothing OrElse Controller.NewScenario Is Nothing Then Return
                              ' The ring set is matched by ID, not by reference; if no ring set in
                              ' the new scenario has that ID, the selection is left unchanged.
                              Dim copy = Controller.NewScenario.RingSets.FirstOrDefault(Function(r) r.ID = ringSet.ID)
                              If copy IsNot Nothing Then Controller.SourceRingSet = copy
                          End Sub
        AddHandler FormClosing, AddressOf SurveyedHoles_ManualImportForm_FormClosing
        AddHandler HelpButtonClicked, AddressOf SurveyedHoles_ManualImportForm_Closing
        AddHandler okButton.Click, AddressOf OkButton_Click
        AddHandler HoleLayoutControl1.PropertyChanged, AddressOf catch_hole_selected
        AddHandler CadViewport.HandleCreated, AddressOf cad_viewport_control_handle_created
    End Sub


    Public ReadOnly Property Controller As SurveyedHoles_ManualImport_Controller
        Get

            ' The controller is created on first access, and its three handlers are attached only
            ' then, so each event is wired once however often the property is read.
            If _controller Is Nothing Then

                _controller = New SurveyedHoles_ManualImport_Controller()
                AddHandler _controller.GridDataRebindRequired, AddressOf Controller_GridDataRebindRequired

                AddHandler _controller.PropertyChanged, AddressOf Controller_PropertyChanged
                AddHandler _controller.RowDataUpdated, AddressOf RowDataUpdatedEventHandler
            End If


            Return _controller

        End Get
    End Property

    ''' <summary>
    ''' Both the ring view and the grid are rebound to the controller's current ring set selection.
    ''' </summary>
    Private Sub Controller_GridDataRebindRequired(sender As Object, e As EventArgs)

        HoleLayoutControl1.RingSet = Controller.SelectedRingSet
        SurveyedHolesManualImportGrid1.RebindGrid()

    End Sub

    Private Sub Controller_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        ' Only the property names listed below cause work; all others are ignored.
        Select Case e.PropertyName
            Case NameOf(SurveyedHoles_ManualImport_Controller.SourceRingSet)
                ' A change of source ring set updates which entry buttons are usable, shows the
                ' new scenario's ID, and hands the selected ring set, if any, to the ring view.
                EnableEntryButtons()
                If (Controller.NewScenario IsNot Nothing) Then
                    Me.NewScenarioTextbox.Text = Controller.NewScenario.ID
                End If
                If Controller.SelectedRingSet IsNot Nothing Then
                    HoleLayoutControl1.RingSet = Controller.SelectedRingSet
                End If
            Case NameOf(SurveyedHoles_ManualImport_Controller.NewScenario)
                ' A new scenario starts unedited, and both the grid and the entry-type buttons are
                ' brought in line with the controller's entry type.
                _dataEdited = False
                SurveyedHolesManualImportGrid1.Controller.EntryType = Controller.EntryType
                entry_type_check_selector(Controller.EntryType)
            Case NameOf(SurveyedHoles_ManualImport_Controller.SelectedRingSet)
                update_hole_grid()
                ' With no source ring set, the grid's header and footer are hidden and the ring
                ' set name is cleared; SetupSurveyGrid then sets their visibility again from the
                ' same test.
                If Controller.SourceRingSet Is Nothing Then
                    Me.SurveyedHolesManualImportGrid1.SetHeaderVisible(False)
                    Me.SurveyedHolesManualImportGrid1.SetFooterVisible(False)
                    Me.NewRingSetTextbox.Text = String.Empty
                Else
                    Me.NewRingSetTextbox.Text = Controller.SelectedRingSet.ID
                End If
                SetupSurveyGrid()
            Case NameOf(SurveyedHoles_ManualImport_Controller.Rows)
                SurveyedHolesManualImportGrid1.SetRows(Controller.Rows)
            Case NameOf(SurveyedHoles_ManualImport_Controller.CopyCharges)
                HoleLayoutControl1.ShowCharges = Me.AreChargesCoppied
            ' A "Side" notification refreshes the grid's rotation convention from the selected
            ' ring set's drill, or clears it when either is missing.
            Case "Side"
                SurveyedHolesManualImportGrid1.AngluarConverter = If(Controller.SelectedRingSet IsNot Nothing AndAlso Controller.SelectedRingSet.Drill IsNot Nothing, Controller.SelectedRingSet.Drill.RotationAngularConvention, Nothing)
            Case Else
        End Select


    End Sub

    ''' <summary>
    ''' Each row edit marks the form as edited, re-checks the grid for errors, redraws the ring view
    ''' and recomputes whether OK can be pressed.
    ''' </summary>
    Private Sub RowDataUpdatedEventHandler(sender As Object, e As EventArgs)

        _dataEdited = True
        SurveyedHolesManualImportGrid1.CheckErrors()
        HoleLayoutControl1.UpdateView()
        UpdateAcceptState()

    End Sub

    Public Property CADPlannedHoleColor As Color
        Get
            Return _cadPlannedHoleColor
        End Get
        Set(value As Color)
            ' Setting an equal colour does nothing; otherwise PropertyChanging listeners can veto
            ' the change, and PropertyChanged carries both the old and the new colour.
            If value = _cadPlannedHoleColor Then Exit Property
            Dim e As New CancelPropertyNotificationEventArgs(NameOf(CADPlannedHoleColor), _cadPlannedHoleColor, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel Then Exit Property
            Dim oldValue = _cadPlannedHoleColor
            _cadPlannedHoleColor = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(CADPlannedHoleColor), oldValue, Me._cadPlannedHoleColor))
        End Set
    End Property

    Public Property CADSurveyedHoleColor As Color
        Get
            Return _cadSurveyedHoleColor
        End Get
        Set(value As Color)
            ' Same veto-then-notify sequence as CADPlannedHoleColor.
            If value = _cadSurveyedHoleColor Then Exit Property
            Dim e As New CancelPropertyNotificationEventArgs(NameOf(CADSurveyedHoleColor), _cadSurveyedHoleColor, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel Then Exit Property
            Dim oldValue = _cadSurveyedHoleColor
            _cadSurveyedHoleColor = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(CADSurveyedHoleColor), oldValue, Me._cadSurveyedHoleColor))
        End Set
    End Property

    Public ReadOnly Property AreChargesCoppied As Boolean
        Get
            ' True for Charges and ChargesAndBlast; every other CopyCharges value counts as not
            ' copying charges.
            Return Controller.CopyCharges = ChargingEnum.Charges OrElse Controller.CopyCharges = ChargingEnum.ChargesAndBlast
        End Get
    End Property

    Private Sub FormSettingsPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        ' Only notifications that carry old and new values are handled; a plain
        ' PropertyChangedEventArgs is ignored.
        Dim event_args As UUBase.Common.BindingList.PropertyNotificationEventArgs = TryCast(e, UUBase.Common.BindingList.PropertyNotificationEventArgs)
        If event_args Is Nothing Then Exit Sub

        Select Case e.PropertyName
            Case NameOf(CADPlannedHoleColor)
                UpdateCADPlannedHoleColor(sender, event_args)
            Case NameOf(CADSurveyedHoleColor)
                UpdateSurveyedHoleColor(sender, event_args)
            Case Else
        End Select
    End Sub

    Private Sub UpdateCADPlannedHoleColor(sender As Object, e As UUBase.Common.BindingList.PropertyNotificationEventArgs)
        ' The picker is written only when it differs from the property, so a picker already
        ' showing the colour is left alone; the colour is then saved as its ARGB integer under the
        ' form's key.
        If Me.PlannedHoleColorPicker.SelectedColor <> Me.CADPlannedHoleColor Then
            Me.PlannedHoleColorPicker.SelectedColor = Me.CADPlannedHoleColor
        End If

        _GLOBAL.StringMap(_plannedHoleColorStringKey) = Me._cadPlannedHoleColor.ToArgb

    End Sub

    Private Sub UpdateSurveyedHoleColor(sender As Object, e As UUBase.Common.BindingList.PropertyNotificationEventArgs)
        ' Mirrors UpdateCADPlannedHoleColor, using the surveyed-hole picker and key.
        If Me.SurveyedHoleColorPicker.SelectedColor <> Me.CADSurveyedHoleColor Then
            Me.SurveyedHoleColorPicker.SelectedColor = Me.CADSurveyedHoleColor
        End If
        _GLOBAL.StringMap(_surveyedHoleColorStringKey) = Me._cadSurveyedHoleColor.ToArgb
    End Sub

    Protected Overrides Sub OnResizeBegin(e As EventArgs)

        ' Layout of the outer panel is suspended for the whole drag-resize and resumed, with the
        ' pending layout performed, in OnResizeEnd, so the two overrides must stay paired.
        Me.OutsidePanel.SuspendLayout()

        MyBase.OnResizeBegin(e)

    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)

        Me.OutsidePanel.ResumeLayout(True)
        MyBase.OnResizeEnd(e)
    End Sub

    Private Sub SurveyedHolesManualImportGrid_CellsChangeStarted()
        ' The grid's start and end of a cell change are passed straight to the controller.
        Controller.CellsChangeStarted()
    End Sub

    Private Sub SurveyedHolesManualImportGrid_CellsChangeEnded()
        Controller.CellsChangeEnded()
    End Sub

    Private Sub SurveyedHoles_ManualImportForm_Shown(sender As Object, e As EventArgs)

        ' Pending messages are processed first, so the form can finish appearing before the setup
        ' below runs.
        Application.DoEvents()

        ' OK is enabled here whether or not there are rows; UpdateAcceptState recomputes it after
        ' each row edit.
        Me.okButton.Enabled = True

        ' A fresh collection replaces whatever the ring view held, and the four pools are then
        ' added to it.
        HoleLayoutControl1.CADMeshes = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of CADMesh)

        Dim holeMeshes = {_collarHolePool, _rotationHoleMeshPool, _lengthHolePool, _collarAndLengthHolePool}

        For index = 0 To holeMeshes.Length - 1
            HoleLayoutControl1.CADMeshes.AddRange(holeMeshes(index).ToArray())
        Next

        'Set active scenario
        Controller.SourceScenario = _GLOBAL.ActiveProject.ActiveScenario

        ' Entry always starts in collar mode, set after the source scenario.
        Controller.EntryType = EntryType.Collar

    End Sub

    Private Sub CadViewport_LoadHoleMeshes(sender As Object, e As EventArgs)
        Dim holeMeshes = {_collarHolePool, _rotationHoleMeshPool, _lengthHolePool, _collarAndLengthHolePool}

        For index = 0 To holeMeshes.Length - 1
            CadViewport.CADMeshes.AddRange(holeMeshes(index).ToArray())
        Next

        ' The view is zoomed to fit once all the pooled meshes are in it.
        CadViewport.ZoomFit()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs)

        ' The survey is accepted first; the charge enums are then stored as integer text, so an
        ' enum value of 2 is saved as "2".
        Controller.AcceptSurveyData()

        ' Set before Close, so FormClosing does not prompt.
        Me._forceFormClose = True
        _GLOBAL.StringMap(_chargingStringMapID) = CInt(Controller.CopyCharges).ToString()
        _GLOBAL.StringMap(_chargePositionsStringMapID) = CInt(Controller.ChargePositions).ToString()

        Me.Close()

    End Sub

    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click

        ' Unedited data closes at once; edited data closes only if the user answers Yes.
        If Me._dataEdited Then

            If MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_cancel_the), My.Resources.UI_Strings.str_Aegis_Cancel_Surveyed_Hole_Import, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Exit Sub
            End If

        End If

        Me._forceFormClose = True
        Me.Close()

    End Sub

    Private Sub SurveyedHoles_ManualImportForm_FormClosing(sender As Object, e As FormClosingEventArgs)

        ' A close from OK or a confirmed Cancel passes straight through.
        If Me._forceFormClose Then Exit Sub

        If Me._dataEdited = True Then

            If MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_close_the), My.Resources.UI_Strings.str_Aegis_Close_Surveyed_Hole_Import_Form, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                ' Answering No cancels the close and keeps the edits.
                e.Cancel = True
                Exit Sub
            End If

        End If

    End Sub

    Private Sub btn_collar_Click(sender As Object, e As EventArgs) Handles btn_collar.Click

        ' Clicking the current entry type does nothing; otherwise ConfirmLoseSettingsIfNeeded can
        ' veto the switch before the controller's entry type and the button checks change.
        If Controller.EntryType = EntryType.Collar Then

            Exit Sub
        End If

        If Not ConfirmLoseSettingsIfNeeded() Then

            Exit Sub
        End If

        Controller.EntryType = EntryType.Collar

        entry_type_check_selector(Controller.EntryType)
    End Sub

    Private Sub btn_toe_Click(sender As Object, e As EventArgs) Handles btn_toe.Click

        ' Same guard order as btn_collar_Click: skip if already selected, confirm, then switch.
        If Controller.EntryType = EntryType.Toe Then
            Exit Sub
        End If

        If Not ConfirmLoseSettingsIfNeeded() Then

            Exit Sub
        End If

        Controller.EntryType = EntryType.Toe

        entry_type_check_selector(Controller.EntryType)

    End Sub

    Private Sub btn_length_Click(sender As Object, e As EventArgs) Handles btn_length.Click

        If Controller.EntryType = EntryType.Length Then
            Exit Sub
        End If

        If Not ConfirmLoseSettingsIfNeeded() Then

            Exit Sub
        End If

        Controller.EntryType = EntryType.Length
        entry_type_check_selector(Controller.EntryType)
    End Sub

    Private Sub btn_collar_and_toe_Click(sender As Object, e As EventArgs) Handles btn_collar_and_toe.Click

        If Controller.EntryType = EntryType.CollarAndToe Then
            Exit Sub
        End If

        If Not ConfirmLoseSettingsIfNeeded() Then
            Exit Sub
        End If

        Controller.EntryType = EntryType.CollarAndToe
        entry_type_check_selector(Controller.EntryType)

    End Sub

    Private Sub btn_collar_length_rotation_Click(sender As Object, e As EventArgs) Handles btn_collar_length_rotation.Click

        If Controller.EntryType = EntryType.CollarLengthAndRotation Then
            Exit Sub
        End If

        If Not ConfirmLoseSettingsIfNeeded() Then
            Exit Sub
        End If

        Controller.EntryType = EntryType.CollarLengthAndRotation

        entry_type_check_selector(Controller.EntryType)

    End Sub

    ''' <summary>The entry-type buttons can be used once a source ring set is chosen.</summary>
    Private Sub EnableEntryButtons()
        ' This is called on every SourceRingSet change, so clearing the source disables all five
        ' buttons again.
        Dim enabled As Boolean = Controller.SourceRingSet IsNot Nothing
        btn_collar.Enabled = enabled
        btn_toe.Enabled = enabled
        btn_length.Enabled = enabled
        btn_collar_and_toe.Enabled = enabled
        btn_collar_length_rotation.Enabled = enabled
    End Sub

    ''' <summary>The grid takes the selected ring set's rows, entry type and rotation convention.</summary>
    Private Sub SetupSurveyGrid()
        ' Entry type and rotation convention are set before SetRows, so the rows are loaded after
        ' the grid has its current settings.
        SurveyedHolesManualImportGrid1.Controller.EntryType = Controller.EntryType
        SurveyedHolesManualImportGrid1.AngluarConverter = If(Controller.SelectedRingSet IsNot Nothing AndAlso Controller.SelectedRingSet.Drill IsNot Nothing, Controller.SelectedRingSet.Drill.RotationAngularConvention, Nothing)
        SurveyedHolesManualImportGrid1.SetRows(Controller.Rows)
        SurveyedHolesManualImportGrid1.SetHeaderVisible(Controller.SourceRingSet IsNot Nothing)
        SurveyedHolesManualImportGrid1.SetFooterVisible(Controller.SourceRingSet IsNot Nothing)
    End Sub

    ''' <summary>OK accepts the survey once a ring set holds rows.</summary>
    Private Sub UpdateAcceptState()
        ' OK needs a selected ring set and at least one row; a null or empty row list keeps it
        ' disabled.
        okButton.Enabled = Controller.SelectedRingSet IsNot Nothing AndAlso Controller.Rows IsNot Nothing AndAlso Controller.Rows.Count > 0
    End Sub

    ''' <summary>The ring view is drawn again (charge positions or rows changed).</summary>
    Private Sub update_ring_display()
        HoleLayoutControl1.UpdateView()
    End Sub

    ''' <summary>The holes are painted again in the ring view and the 3-D view (colours or selection changed).</summary>
    Private Sub refresh_hole_display()
        ' Invalidate only queues a repaint of both views; no meshes or layout are rebuilt.
        HoleLayoutControl1.Invalidate()
        CadViewport.Invalidate()
    End Sub

End Class
