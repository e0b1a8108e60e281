' Keeps a timing grid's column-visibility flags and timing-entry mode in step with the project's
' grid settings, and raises change notifications for views bound to them. The constructor seeds
' the column flags from the grid settings and listens to their changes, while the public setters
' write each flag locally and then back to the grid settings. The timing-mode properties are not
' stored here: they read LevelOfDetail from the grid settings on each call. An interaction object
' is created on first access, and each action it performs refreshes the undo and redo availability
' flags.
Option Strict On
Imports System.ComponentModel
Imports Aegis.Timing

Public Class TimingManagerController
    Implements INotifyPropertyChanged

#Region "Attributes"
    Private _parent_project As Project
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Each name passed is one of the PI_ constants, whose values match the public property names
    ''' so bindings can resolve them.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _settings As TimingManagerSettings
    Public Const PI_SETTINGS As String = "Settings"

    Private _show_hole_length_column As Boolean
    Public Const PI_SHOW_HOLE_LENGTH_COLUMN As String = "ShowHoleLengthColumn"

    Private _show_charge_length_column As Boolean
    Public Const PI_SHOW_CHARGE_LENGTH_COLUMN As String = "ShowChargeLengthColumn"

    Private _show_slot_column As Boolean
    Public Const PI_SHOW_SLOT_COLUMN As String = "ShowSlotColumn"

    ''' <summary>
    ''' The three timing-mode names have no backing field, because their properties are computed
    ''' from the grid settings' level of detail.
    ''' </summary>
    Public Const PI_TIMING_BY_HOLE As String = "TimingByHole"

    Public Const PI_TIMING_BY_CHARGE As String = "TimingByCharge"

    Public Const PI_TIMING_BY_PRIMING_POINT As String = "TimingByPrimingPoint"

    Private _interaction_object As TimingManagerInteractionObject

    Private _undoable_actions_available As Boolean
    Public Const PI_UNDOABLE_ACTIONS_AVAILABLE As String = "UndoableActionsAvailable"
    Private _redoable_actions_available As Boolean
    Public Const PI_REDOABLE_ACTIONS_AVAILABLE As String = "RedoableActionsAvailable"

    ''' <summary>
    ''' The timing manager of the project given, on the settings given: the grid's column flags and
    ''' timing mode start from the grid settings and follow their later changes.
    ''' </summary>
    Public Sub New(settings As TimingManagerSettings, project As Project)
        _parent_project = project
        _settings = settings
        ' With no settings or no grid settings, the column flags stay False and no handler is
        ' attached, so later grid changes are not seen.
        If _settings IsNot Nothing AndAlso _settings.GridSettings IsNot Nothing Then
            _show_hole_length_column = _settings.GridSettings.ShowHoleLengthColumn
            _show_charge_length_column = _settings.GridSettings.ShowChargeLengthColumn
            _show_slot_column = _settings.GridSettings.ShowSlotHoleColumn
            AddHandler _settings.GridSettings.PropertyChanged, AddressOf GridSettingsPropertyChangedHandler
        End If
    End Sub
#End Region

#Region "Properties"
    Public Property Settings As TimingManagerSettings
        Get
            Return _settings
        End Get
        Set(value As TimingManagerSettings)
            ' Reference comparison: assigning the same instance raises nothing.
            If _settings Is value Then Return
            _settings = value
            OnPropertyChanged(PI_SETTINGS)
        End Set
    End Property

    ''' <summary>
    ''' Routes each grid setting change to the matching local update, so a change made on the
    ''' settings elsewhere still reaches views bound to this controller. Names not listed here are
    ''' ignored.
    ''' </summary>
    Private Sub GridSettingsPropertyChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = TimingGridSettings.PI_LEVEL_DETAIL Then
            UpdateTimingEntryMode(Settings.GridSettings.LevelOfDetail)
        ElseIf e.PropertyName = TimingGridSettings.PI_SHOW_HOLE_LENGTH_COLUMN Then
            SetShowHoleLengthColumn(Settings.GridSettings.ShowHoleLengthColumn)
        ElseIf e.PropertyName = TimingGridSettings.PI_SHOW_CHARGE_LENGTH_COLUMN Then
            SetShowChargeLengthColumn(Settings.GridSettings.ShowChargeLengthColumn)
        ElseIf e.PropertyName = TimingGridSettings.PI_SHOW_SLOT_HOLE_COLUMN Then
            SetShowSlotColumn(Settings.GridSettings.ShowSlotHoleColumn)
        End If
    End Sub

    Public Property ShowHoleLengthColumn As Boolean
        Get
            Return _show_hole_length_column
        End Get
        Set(value As Boolean)
            ' The local flag and its notification are updated first. If the grid settings then
            ' report the change, the handler passes the same value to SetShowHoleLengthColumn,
            ' whose equality check stops a second notification.
            SetShowHoleLengthColumn(value)
            _settings.GridSettings.ShowHoleLengthColumn = value
        End Set
    End Property

    Public Property ShowChargeLengthColumn As Boolean
        Get
            Return _show_charge_length_column
        End Get
        Set(value As Boolean)
            SetShowChargeLengthColumn(value)
            _settings.GridSettings.ShowChargeLengthColumn = value
        End Set
    End Property

    Public Property ShowSlotColumn As Boolean
        Get
            Return _show_slot_column
        End Get
        Set(value As Boolean)
            SetShowSlotColumn(value)
            _settings.GridSettings.ShowSlotHoleColumn = value
        End Set
    End Property

    ''' <summary>
    ''' Exactly one of the three mode properties is True when LevelOfDetail holds one of these three
    ''' values.
    ''' </summary>
    Public ReadOnly Property TimingByHole As Boolean
        Get
            Return _settings.GridSettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Hole
        End Get
    End Property

    Public ReadOnly Property TimingByCharge As Boolean
        Get
            Return _settings.GridSettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Charge
        End Get
    End Property

    Public ReadOnly Property TimingByPrimingPoint As Boolean
        Get
            Return _settings.GridSettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.PrimingPoint
        End Get
    End Property
#End Region

#Region "Methods"
    Private Sub SetShowHoleLengthColumn(value As Boolean)
        ' Guarding on inequality means repeated or echoed values raise no notification.
        If value <> _show_hole_length_column Then
            _show_hole_length_column = value
            OnPropertyChanged(PI_SHOW_HOLE_LENGTH_COLUMN)
        End If
    End Sub

    Private Sub SetShowChargeLengthColumn(value As Boolean)
        If value <> _show_charge_length_column Then
            _show_charge_length_column = value
            OnPropertyChanged(PI_SHOW_CHARGE_LENGTH_COLUMN)
        End If
    End Sub

    Private Sub SetShowSlotColumn(value As Boolean)
        If value <> _show_slot_column Then
            _show_slot_column = value
            OnPropertyChanged(PI_SHOW_SLOT_COLUMN)
        End If
    End Sub

    ''' <summary>
    ''' All three names are raised because a mode change flips two of them. For example, going from
    ''' Hole to Charge makes TimingByHole False and TimingByCharge True, and views for every mode
    ''' need refreshing.
    ''' </summary>
    Public Sub UpdateTimingEntryMode(new_mode As TimingGridSettings.GridLevelDetail)
        _settings.GridSettings.LevelOfDetail = new_mode
        OnPropertyChanged(PI_TIMING_BY_CHARGE)
        OnPropertyChanged(PI_TIMING_BY_HOLE)
        OnPropertyChanged(PI_TIMING_BY_PRIMING_POINT)
    End Sub

    Public ReadOnly Property InteractionObject As TimingManagerInteractionObject
        Get
            ' Created lazily for whatever scenario is active at first access. The cached object is
            ' then returned on later calls, even if the active scenario changes.
            If _interaction_object Is Nothing Then
                _interaction_object = New TimingManagerInteractionObject(_parent_project.ActiveScenario)
                AddHandler _interaction_object.ActionPerformed, AddressOf TimingActionPerformed
            End If
            Return _interaction_object
        End Get
    End Property

    Public Property UndoableActionsAvailable As Boolean
        Get
            Return _undoable_actions_available
        End Get
        Private Set(value As Boolean)
            ' Notifies only on an actual change, and the setter is private so the value changes
            ' only through TimingActionPerformed.
            If _undoable_actions_available = value Then Return
            _undoable_actions_available = value
            OnPropertyChanged(PI_UNDOABLE_ACTIONS_AVAILABLE)
        End Set
    End Property

    Public Property RedoableActionsAvailable As Boolean
        Get
            Return _redoable_actions_available
        End Get
        Private Set(value As Boolean)
            If _redoable_actions_available = value Then Return
            _redoable_actions_available = value
            OnPropertyChanged(PI_REDOABLE_ACTIONS_AVAILABLE)
        End Set
    End Property

    ''' <summary>
    ''' Copies the interaction object's undo and redo state after each action. The lazy getter
    ''' returns the already-created instance here, since that instance raised the event.
    ''' </summary>
    Private Sub TimingActionPerformed(sender As Object)
        RedoableActionsAvailable = InteractionObject.RedoableActionsAvailable
        UndoableActionsAvailable = InteractionObject.UndoableActionsAvailable
    End Sub
#End Region

End Class
