Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid

Namespace Timing.Grid

    ''' <summary>
    ''' The timing manager's table: one row per hole, charge or priming point of the active ring set
    ''' (the grid settings' level of detail) with its ring, hole, charge and primer, lengths, slot
    ''' and delays. The rows come from a TimingGridController; the Show* properties show or hide
    ''' their columns; the settings button asks the manager to open the grid's options.
    ''' </summary>
    Public Class TimingGrid
        Inherits UserControl

        ''' <summary>
        ''' Raised when the settings button is clicked, with this control as sender; the grid opens
        ''' no options window itself, so something listening must act on it.
        ''' </summary>
        Public Event SettingsButtonPressed(sender As Object, e As EventArgs)

        ''' <summary>
        ''' Not ReadOnly because ControlInteractionObject replaces it. A default instance exists so
        ''' DisplaySettings, LevelOfDetail and UpdateColumns have a controller to read before one is
        ''' handed in.
        ''' </summary>
        Private _controller As New TimingGridController()
        Private ReadOnly _grid As New SuperGridControl()
        Private ReadOnly _settingsButton As New DevComponents.DotNetBar.ButtonX()

        ''' <summary>
        ''' Each column binds by the row's property-name constant. Ring, hole, slot, the two
        ''' lengths, charge and primer are read-only, while the delay and delay number columns are
        ''' left editable.
        ''' </summary>
        Private ReadOnly _ringColumn As New GridColumn(My.Resources.UI_Strings.str_Ring) With {.DataPropertyName = TimingGridRow.PI_RING_ID, .ReadOnly = True}
        Private ReadOnly _holeColumn As New GridColumn(My.Resources.UI_Strings.str_Hole) With {.DataPropertyName = TimingGridRow.PI_HOLE_ID, .ReadOnly = True}
        Private ReadOnly _slotColumn As New GridColumn(My.Resources.UI_Strings.str_Slot) With {.DataPropertyName = TimingGridRow.PI_SLOT, .ReadOnly = True}
        Private ReadOnly _holeLengthColumn As New GridColumn(My.Resources.UI_Strings.str_Hole_Length) With {.DataPropertyName = TimingGridRow.PI_HOLE_LENGTH, .ReadOnly = True}
        Private ReadOnly _chargeColumn As New GridColumn(My.Resources.UI_Strings.str_Charge4) With {.DataPropertyName = TimingGridRow.PI_CHARGE_ID, .ReadOnly = True}
        Private ReadOnly _chargeLengthColumn As New GridColumn(My.Resources.UI_Strings.str_Charge_Length) With {.DataPropertyName = TimingGridRow.PI_CHARGE_LENGTH, .ReadOnly = True}
        Private ReadOnly _primerColumn As New GridColumn(My.Resources.UI_Strings.str_Primer) With {.DataPropertyName = TimingGridRow.PI_PRIMER_ID, .ReadOnly = True}
        Private ReadOnly _delayColumn As New GridColumn(My.Resources.UI_Strings.str_Delay) With {.DataPropertyName = TimingGridRow.PI_DELAY}
        Private ReadOnly _delayNumberColumn As New GridColumn(My.Resources.UI_Strings.str_Delay_Number) With {.DataPropertyName = TimingGridRow.PI_DELAY_NUMBER}

        Public Sub New()
            _settingsButton.Text = My.Resources.UI_Strings.str_Settings
            _settingsButton.Dock = DockStyle.Top
            ' The lambda raises the event with Me rather than the button, so listeners see the
            ' TimingGrid as sender.
            AddHandler _settingsButton.Click, Sub(sender, e) RaiseEvent SettingsButtonPressed(Me, EventArgs.Empty)

            _grid.Dock = DockStyle.Fill
            ' Turned off so only the nine declared columns appear, in the order of the array
            ' below, whatever properties the row type has.
            _grid.PrimaryGrid.AutoGenerateColumns = False
            For Each column In {_ringColumn, _holeColumn, _slotColumn, _holeLengthColumn, _chargeColumn, _chargeLengthColumn, _primerColumn, _delayColumn, _delayNumberColumn}
                _grid.PrimaryGrid.Columns.Add(column)
            Next
            ' The grid is added before the button on purpose: WinForms docks later-added controls
            ' first, so the button takes the top strip and the Fill grid takes the rest instead of
            ' sitting under it.
            Controls.Add(_grid)
            Controls.Add(_settingsButton)

            ' Subscribes to the default controller; ControlInteractionObject moves this
            ' subscription whenever the controller is replaced.
            AddHandler _controller.PropertyChanged, AddressOf OnControllerPropertyChanged
        End Sub

        Private Sub OnControllerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Only two kinds of change matter here: a new Rows value rebinds the data source, and
            ' a change to either controller column flag reapplies column visibility. Other
            ' property names are ignored.
            Select Case e.PropertyName
                Case TimingGridController.PI_ROWS
                    _grid.PrimaryGrid.DataSource = _controller.Rows
                Case TimingGridController.PI_SHOW_CHARGE_COLUMN, TimingGridController.PI_SHOW_PRIMING_POINT_COLUMN
                    UpdateColumns()
            End Select
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property GlobalSettings As GlobalSettings

        ''' <summary>The grid's settings: level of detail, units, digits and the columns shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DisplaySettings As TimingGridSettings
            Get
                ' DisplaySettings lives on the controller, so replacing the controller through
                ' ControlInteractionObject also changes what this returns.
                Return _controller.DisplaySettings
            End Get
            Set(value As TimingGridSettings)
                _controller.DisplaySettings = value
                ' Visibility is reapplied because UpdateColumns consults the controller's column
                ' flags only while settings are present.
                UpdateColumns()
            End Set
        End Property

        ''' <summary>The controller whose rows the grid shows; the form's designer hands in the one its bindings read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ControlInteractionObject As TimingGridController
            Get
                Return _controller
            End Get
            Set(value As TimingGridController)
                ' Detaching from the outgoing controller first means its later changes can no
                ' longer rebind or reshape this grid.
                RemoveHandler _controller.PropertyChanged, AddressOf OnControllerPropertyChanged
                _controller = value
                AddHandler _controller.PropertyChanged, AddressOf OnControllerPropertyChanged
                ' Rebinds at once, because the new controller may already hold rows and need not
                ' raise a Rows change after being assigned.
                _grid.PrimaryGrid.DataSource = _controller.Rows
                UpdateColumns()
            End Set
        End Property

        ''' <summary>The timing manager's selection and active ring set, whose rows the grid shows.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property InteractionObject As TimingManagerInteractionObject
            Get
                Return _controller.InteractionObject
            End Get
            Set(value As TimingManagerInteractionObject)
                ' Rebinding right after the assignment keeps the grid current whether or not the
                ' controller raises a Rows change for it.
                _controller.InteractionObject = value
                _grid.PrimaryGrid.DataSource = _controller.Rows
            End Set
        End Property

        ''' <summary>One row per hole, per charge or per priming point.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property LevelOfDetail As TimingGridSettings.GridLevelDetail
            Get
                ' With no settings the level of detail reads as Hole, and the setter below then
                ' does nothing. A value written before DisplaySettings is assigned is therefore
                ' lost.
                Return If(_controller.DisplaySettings Is Nothing, TimingGridSettings.GridLevelDetail.Hole, _controller.DisplaySettings.LevelOfDetail)
            End Get
            Set(value As TimingGridSettings.GridLevelDetail)
                ' Only the settings object is written; columns change here only through
                ' OnControllerPropertyChanged, if the controller raises one of its two column
                ' flags.
                If _controller.DisplaySettings IsNot Nothing Then _controller.DisplaySettings.LevelOfDetail = value
            End Set
        End Property

        ''' <summary>
        ''' Each Show* flag starts True, and its setter reapplies every column's visibility. The
        ''' flags can therefore be set in any order with the same result.
        ''' </summary>
        Private _showChargeColumn As Boolean = True
        Public Property ShowChargeColumn As Boolean
            Get
                Return _showChargeColumn
            End Get
            Set(value As Boolean)
                _showChargeColumn = value
                UpdateColumns()
            End Set
        End Property

        Private _showPrimerColumn As Boolean = True
        Public Property ShowPrimerColumn As Boolean
            Get
                Return _showPrimerColumn
            End Get
            Set(value As Boolean)
                _showPrimerColumn = value
                UpdateColumns()
            End Set
        End Property

        Private _showHoleLength As Boolean = True
        Public Property ShowHoleLength As Boolean
            Get
                Return _showHoleLength
            End Get
            Set(value As Boolean)
                _showHoleLength = value
                UpdateColumns()
            End Set
        End Property

        Private _showChargeLength As Boolean = True
        Public Property ShowChargeLength As Boolean
            Get
                Return _showChargeLength
            End Get
            Set(value As Boolean)
                _showChargeLength = value
                UpdateColumns()
            End Set
        End Property

        Private _showSlotColumn As Boolean = True
        Public Property ShowSlotColumn As Boolean
            Get
                Return _showSlotColumn
            End Get
            Set(value As Boolean)
                _showSlotColumn = value
                UpdateColumns()
            End Set
        End Property

        ''' <summary>
        ''' A column shows when its Show* property says so and, for the charge and primer columns,
        ''' when the level of detail has rows of that kind.
        ''' </summary>
        Private Sub UpdateColumns()
            Dim hasSettings = _controller.DisplaySettings IsNot Nothing
            ' The column is shown when the local flag is set and the controller's charge flag is
            ' set. For example, with settings present and ShowChargeColumn True here but False on
            ' the controller, the column hides. With no settings, the local flag alone decides.
            _chargeColumn.Visible = _showChargeColumn AndAlso (Not hasSettings OrElse _controller.ShowChargeColumn)
            ' Charge length follows the controller's charge flag too, as it has no flag of its own
            ' there.
            _chargeLengthColumn.Visible = _showChargeLength AndAlso (Not hasSettings OrElse _controller.ShowChargeColumn)
            _primerColumn.Visible = _showPrimerColumn AndAlso (Not hasSettings OrElse _controller.ShowPrimingPointColumn)
            ' Hole length and slot depend only on their own flags, whatever the level of detail.
            _holeLengthColumn.Visible = _showHoleLength
            _slotColumn.Visible = _showSlotColumn
        End Sub

    End Class

End Namespace
