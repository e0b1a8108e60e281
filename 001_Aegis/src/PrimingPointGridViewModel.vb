' Keeps a grid of priming-point rows in step with the project interaction object, and turns grid
' edits and toolbar commands into project actions. Events on the interaction object (project,
' ring, priming-point collection, active hole, charge and priming point) lead into
' UpdateAllTheRows. It rebuilds the row list for the current display mode, then works out the
' selection, blast ids, order indices and charge ids again. The Rows setter moves row event
' handlers from the old list to the new one, so in-grid edits queue commands in _pendingActions
' that run only when PerformPendingActions is called. Selection flows both ways: the project's
' active priming point picks the selected rows, and setting SelectedRows pushes a point back to
' the project and recomputes the primer and detonator toolbar state.
Imports calmeZo.ComponentModel
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CalteNor
Imports calmeZo.UI.Controls
Imports Aegis.UI
Imports CalteNor.AwesomeGridEnumerations
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

''' <summary>
''' Raises PropertyChanged under the PI_ constant names, so bound controls can refresh values such
''' as IsUnitsMetric or ShowTrailingZeros that are computed from Settings rather than stored.
''' </summary>
Public Class PrimingPointGridViewModel
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Gives access to the action layer (Actions), the repository, the theme and the active
    ''' project; the command methods and queued grid edits apply their changes through
    ''' _settings.Actions.
    ''' </summary>
    Private ReadOnly _settings As GlobalSettings
    ''' <summary>
    ''' Commands queued by in-grid edits, in the order the edits happened. PerformPendingActions is
    ''' the only place they are run and cleared, so grid edits reach the project only after that
    ''' call.
    ''' </summary>
    Private ReadOnly _pendingActions As List(Of ICommandExecutor)
    ''' <summary>
    ''' Taken from settings once and never replaced, so the handlers attached in the constructor
    ''' stay bound to this one interaction object for the life of the view model.
    ''' </summary>
    Private ReadOnly _primingPointProject As ProjectInteractionObject

    ''' <summary>The priming points of the active ring, as rows; follows the program's interaction object.</summary>
    Public Sub New(settings As GlobalSettings)
        _settings = settings
        _pendingActions = New List(Of ICommandExecutor)
        _primingPointProject = settings.InteractionObject
        ' Starts as an empty list rather than Nothing, so readers of SelectedRows see a list even
        ' before the first rebuild assigns one.
        _selectedRows = New List(Of PrimingPointGridBindingRow)
        AddHandler _primingPointProject.ActiveProjectChanged, AddressOf UpdateGridSettingsReference
        AddHandler _primingPointProject.ActiveRingChanged, AddressOf OnActiveSelectedRingChanged
        ' VB relaxes the delegate signature, so a parameterless lambda can take this event; any
        ' change to the active ring's priming-point collection triggers a full rebuild.
        AddHandler _primingPointProject.ActiveRingEntityPrimingPointCollectionChanged, Sub() UpdateAllTheRows()
        AddHandler _primingPointProject.ActivePrimingPointChanged, AddressOf OnActivePrimingPointChanged
        AddHandler _primingPointProject.ActiveChargeChanged, AddressOf OnActiveChargeChanged
        AddHandler _primingPointProject.ActiveHoleChanged, AddressOf OnSelectedHoleChanged
        ' Runs the settings hookup once by hand, so the grid settings, their handlers and the
        ' first row set exist before any project event fires; it also raises GridSettingsUpdated.
        UpdateGridSettingsReference(Nothing)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public so other code can raise change notices by name; the PI_ constants supply the names of
    ''' the derived properties.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub


    ''' <summary>
    ''' Raised after every SelectedRows assignment, rebuilds included, and only after the project's
    ''' active point and the toolbar flags have been updated.
    ''' </summary>
    Public Event SelectedRowsUpdated()
    ''' <summary>
    ''' Raised from the Rows setter, so it fires on every rebuild, even when the new list holds the
    ''' same priming points.
    ''' </summary>
    Public Event RowsUpdated()
    ''' <summary>
    ''' Raised when the grid settings object is fetched again, and on any change reported through
    ''' the project's priming-point grid display settings event.
    ''' </summary>
    Public Event GridSettingsUpdated()

    ''' <summary>
    ''' Fetched from the active project's display settings in UpdateGridSettingsReference. If a
    ''' later project has no display settings, the previous object is kept; before any such project
    ''' it is Nothing.
    ''' </summary>
    Private _gridSettings As PrimingPointsGridSettings
    Public ReadOnly Property Settings As PrimingPointsGridSettings
        Get
            Return _gridSettings
        End Get
    End Property

    Private PrimingPointsBindingRows As BindingList(Of PrimingPointGridBindingRow)
    Public Property Rows As BindingList(Of PrimingPointGridBindingRow)
        Get
            Return PrimingPointsBindingRows
        End Get
        Private Set(value As BindingList(Of PrimingPointGridBindingRow))
            ' Detaches before replacing, so discarded rows can no longer queue actions. Handlers
            ' are attached per row only at assignment, so a row added to the list afterwards has
            ' none.
            If PrimingPointsBindingRows IsNot Nothing Then
                AttachRowEvents(PrimingPointsBindingRows, False)
            End If
            PrimingPointsBindingRows = value
            If PrimingPointsBindingRows IsNot Nothing Then
                AttachRowEvents(PrimingPointsBindingRows, True)
            End If
            ' Raised even when the new value is the same list or Nothing.
            RaiseEvent RowsUpdated()
        End Set
    End Property

    Private _selectedRows As List(Of PrimingPointGridBindingRow)
    Public Property SelectedRows As List(Of PrimingPointGridBindingRow)
        Get
            Return _selectedRows
        End Get
        Set(value As List(Of PrimingPointGridBindingRow))
            _selectedRows = value
            ' Pushes the selection to the project before listeners hear of it, so
            ' SelectedRowsUpdated handlers already see the new toolbar flags and tooltips.
            UpdateSelectedPrimingPointInProject()

            RaiseEvent SelectedRowsUpdated()
        End Set
    End Property

    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeros"
    Public Property ShowTrailingZeros As Boolean
        Get
            ' True when at least one visible decimal column shows trailing zeros. Hidden columns
            ' are ignored, so if every decimal column is hidden this reads False even right after
            ' the setter wrote True.
            Dim anyShowsTrailingZeros As Boolean = False
            For Each column As BasicColumnDisplaySettings In (Me.Settings.ColumnSettings)
                Dim decimalColumn As DecimalColumnDisplaySettings = TryCast(column, DecimalColumnDisplaySettings)
                If decimalColumn IsNot Nothing AndAlso column.Visible AndAlso decimalColumn.DisplayTrailingZeros Then
                    anyShowsTrailingZeros = True
                    Exit For
                End If
            Next
            Return anyShowsTrailingZeros
        End Get
        Set(value As Boolean)
            ' The setter writes every decimal column, visible or not, and raises no notice itself.
            ' The PI_SHOW_TRAILING_ZEROS notice comes from
            ' OnActiveProjectPrimingPointGridDisplaySettingsPropertyChanged when a
            ' DisplayTrailingZeros change is reported.
            For Each column As BasicColumnDisplaySettings In (Me.Settings.ColumnSettings)
                Dim decimalColumn As DecimalColumnDisplaySettings = TryCast(column, DecimalColumnDisplaySettings)
                If decimalColumn IsNot Nothing Then
                    decimalColumn.DisplayTrailingZeros = value
                End If
            Next
        End Set
    End Property

    Public Const PI_IS_UNITS_METRIC As String = "IsUnitsMetric"
    Public ReadOnly Property IsUnitsMetric() As Boolean
        Get
            ' Falls back to True when there are no grid settings. All four IsUnits flags are
            ' announced again together from OnGridSettingsPropertyChanged when Units changes.
            If Settings Is Nothing Then Return True
            Return Settings.Units = GridUnits.Metric
        End Get
    End Property

    Public Const PI_IS_UNITS_IMPERIAL As String = "IsUnitsImperial"
    Public ReadOnly Property IsUnitsImperial() As Boolean
        Get
            Return Settings.Units = GridUnits.Imperial
        End Get
    End Property

    Public Const PI_IS_UNITS_PROJECT As String = "IsUnitsProject"
    Public ReadOnly Property IsUnitsProject() As Boolean
        Get
            Return Settings.Units = GridUnits.Project
        End Get
    End Property

    Public Const PI_IS_UNITS_COLUMN_SPECIFIC As String = "IsUnitsColumnSpecific"
    Public ReadOnly Property IsUnitsColumnSpecific() As Boolean
        Get
            Return Settings.Units = GridUnits.ColumnSpecific
        End Get
    End Property

    Public Const PI_UNITS As String = "Units"
    Public Property Units As GridUnits
        Get
            Return Settings.Units
        End Get
        Set(value As GridUnits)
            ' An equal value returns early, so no notice is raised. NameOf(Settings.Units) yields
            ' "Units", the same text as PI_UNITS.
            If Settings.Units = value Then Exit Property
            Settings.Units = value
            ' Once the settings object reports its own Units change, OnGridSettingsPropertyChanged
            ' also announces the four IsUnits flags again.
            OnPropertyChanged(NameOf(Settings.Units))
        End Set
    End Property

    ''' <summary>The digits the grid shows: those of its position column, its one decimal column (two without settings).</summary>
    Public ReadOnly Property Digits As Integer
        Get
            ' Reads only the position column, so digit changes on other decimal columns do not
            ' move this value.
            Return If(Settings Is Nothing, 2, Settings.PrimingPointPositionColumnSettings.Digits)
        End Get
    End Property

    ''' <summary>The read-only detonator and primer views stand on the toolbar; their Enabled follows the selection.</summary>
    Public ReadOnly Property DetonatorDatabaseVisible As Boolean = True
    Public ReadOnly Property PrimerDatabaseVisible As Boolean = True

    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"
    Public ReadOnly Property IsProjectMetric() As Boolean
        Get
            ' Reads the active project directly, with no fallback, so it needs a project to be
            ' active. It gives the project's unit system, not the grid's Units choice.
            Return _primingPointProject.ActiveProject.Metric
        End Get
    End Property

    Private m_IsSingleDetonatorSelected As Boolean
    Public Const PI_IS_SINGLE_DETONATOR_SELECTED As String = "IsSingleDetonatorSelected"
    Public Property IsSingleDetonatorSelected As Boolean
        Get
            Return m_IsSingleDetonatorSelected
        End Get
        Private Set(value As Boolean)
            ' Private setter, written only by UpdateSelectedPrimingPointInProject; assigning the
            ' current value again raises nothing.
            If value = m_IsSingleDetonatorSelected Then Exit Property
            m_IsSingleDetonatorSelected = value
            OnPropertyChanged(NameOf(Me.IsSingleDetonatorSelected))
        End Set
    End Property

    Private m_DetonatorButtonTooltipText As String
    Public Const PI_DETONATOR_BUTTON_TOOLTIP_TEXT As String = "DetonatorButtonTooltipText"
    Public Property DetonatorButtonTooltipText As String
        Get
            Return m_DetonatorButtonTooltipText
        End Get
        Set(value As String)
            ' String.Equals counts two Nothing values as equal, so an unchanged tooltip raises no
            ' notice.
            If String.Equals(m_DetonatorButtonTooltipText, value) Then Exit Property
            m_DetonatorButtonTooltipText = value
            OnPropertyChanged(NameOf(Me.DetonatorButtonTooltipText))
        End Set
    End Property

    ''' <summary>
    ''' The first selected row's detonator. It is set even when the selected rows disagree, so it is
    ''' meaningful only while IsSingleDetonatorSelected is True, and it is Nothing with no
    ''' selection. It is written to the field directly, so no change notice is raised.
    ''' </summary>
    Private m_SelectedDetonator As Detonator
    Public ReadOnly Property SelectedDetonator As Detonator
        Get
            Return m_SelectedDetonator
        End Get
    End Property

    Private m_IsSinglePrimerSelected As Boolean
    Public Const PI_IS_SINGLE_PRIMER_SELECTED As String = "IsSinglePrimerSelected"
    Public Property IsSinglePrimerSelected As Boolean
        Get
            Return m_IsSinglePrimerSelected
        End Get
        Private Set(value As Boolean)
            If value = m_IsSinglePrimerSelected Then Exit Property
            m_IsSinglePrimerSelected = value
            OnPropertyChanged(NameOf(Me.IsSinglePrimerSelected))
        End Set
    End Property

    Private m_PrimerButtonTooltipText As String
    Public Const PI_PRIMER_BUTTON_TOOLTIP_TEXT As String = "PrimerButtonTooltipText"
    Public Property PrimerButtonTooltipText As String
        Get
            Return m_PrimerButtonTooltipText
        End Get
        Set(value As String)
            If String.Equals(m_PrimerButtonTooltipText, value) Then Exit Property
            m_PrimerButtonTooltipText = value
            OnPropertyChanged(NameOf(Me.PrimerButtonTooltipText))
        End Set
    End Property

    ''' <summary>
    ''' Same rule as m_SelectedDetonator: the first selected row's primer, valid only while
    ''' IsSinglePrimerSelected is True, and written with no change notice.
    ''' </summary>
    Private m_SelectedPrimer As Primer
    Public ReadOnly Property SelectedPrimer As Primer
        Get
            Return m_SelectedPrimer
        End Get
    End Property

    ''' <summary>
    ''' Matches rows by reference to the single active priming point of the project. A selection
    ''' restored this way covers only rows holding that one point, so a multi-row selection made in
    ''' the grid does not survive a rebuild. If Rows or the interaction object is missing, the
    ''' result is an empty list.
    ''' </summary>
    Private Function GetSelectedPrimingPointsInProject() As List(Of PrimingPointGridBindingRow)
        Dim selected = New List(Of PrimingPointGridBindingRow)
        If (Rows Is Nothing OrElse _primingPointProject Is Nothing) Then
            Return selected
        End If
        For Each r In Rows
            If r Is Nothing Then Continue For
            If r.AssociatedPrimingPoint Is _primingPointProject.ActivePrimingPoint Then
                selected.Add(r)
            End If
        Next
        Return selected
    End Function

    ''' <summary>
    ''' Rebuilds the row list from scratch for Settings.DisplayMode, then refreshes the state
    ''' derived from it. SelectedHole mode shows every charge of the active hole. SelectedCharge
    ''' mode shows one charge. Any other mode shows the whole ring.
    ''' </summary>
    Private Sub UpdateAllTheRows()

        Dim re As RingEntity
        Dim newRows As List(Of PrimingPointGridBindingRow)

        ' The ?. operator turns a missing interaction object into Nothing. Without a ring entity
        ' the grid gets an empty list, but the follow-up updates still run.
        re = _primingPointProject?.ActiveRingEntity
        newRows = New List(Of PrimingPointGridBindingRow)

        If re IsNot Nothing AndAlso _primingPointProject IsNot Nothing Then
            Select Case Settings.DisplayMode
                Case PrimingPointsGridSettings.PrimingPointGridDisplayMode.SelectedHole
                    ' Falls back to the hole of the active charge, so a charge selected on its own
                    ' still fills the hole view.
                    Dim theHole As Hole = _primingPointProject.ActiveHole(True)
                    If theHole Is Nothing AndAlso _primingPointProject.ActiveCharge(True) IsNot Nothing Then
                        theHole = _primingPointProject.ActiveCharge(True).Hole
                    End If
                    If theHole Is Nothing Then
                        ' This exit and the matching one for charges return before
                        ' UpdateSelectedRows, so SelectedRows and the toolbar state stay as they
                        ' were before the call.
                        Rows = New BindingList(Of PrimingPointGridBindingRow)()
                        Exit Sub
                    End If
                    ' Gives rows for every charge in that hole, not just the active charge.
                    newRows = GetPrimingPointBindingRowsForHole(re, theHole)

                Case PrimingPointsGridSettings.PrimingPointGridDisplayMode.SelectedCharge
                    Dim theCharge As Charge = _primingPointProject.ActiveCharge(True)
                    ' Falls back to the charge of the active priming point, so picking a point is
                    ' enough to choose the charge shown.
                    If theCharge Is Nothing AndAlso _primingPointProject.ActivePrimingPoint IsNot Nothing Then
                        theCharge = _primingPointProject.ActivePrimingPoint.Charge
                    End If
                    If theCharge Is Nothing Then
                        Rows = New BindingList(Of PrimingPointGridBindingRow)()
                        Exit Sub
                    End If
                    ' The hole passed in is the charge's own hole, not the project's active hole.
                    newRows = GetPrimingPointBindingRowsForCharge(re, theCharge.Hole, theCharge)

                Case Else
                    newRows = GetAllPrimingPointBindingRows(re)

            End Select
        End If

        ' Assigning through Rows moves the row event handlers to the new list and raises
        ' RowsUpdated.
        Rows = New BindingList(Of PrimingPointGridBindingRow)(newRows)

        ' Each follow-up reads the list just assigned: first the selection and toolbar state, then
        ' blast ids, order indices and charge ids.
        UpdateSelectedRows()
        UpdatePrimingPointBindingRowsBlastReference()
        UpdatePrimingPointBindingRowsOrderIndex()
        UpdatePrimingPointBindingRowsIDReference()

    End Sub

    Private Sub UpdateSelectedPrimingPointInProject()

        '= we want to line up the ActivePrimingPoint with our selected rows.
        '= if none are selected, set ActivePrimingPoint to nothing.

        If SelectedRows Is Nothing OrElse SelectedRows.Count = 0 Then
            _primingPointProject.ActivePrimingPoint = Nothing

            IsSinglePrimerSelected = False
            IsSingleDetonatorSelected = False
            PrimerButtonTooltipText = My.Resources.UI_Strings.str_SelectOneOrMoreRows
            DetonatorButtonTooltipText = My.Resources.UI_Strings.str_SelectOneOrMoreRows

            ' Written to the fields directly, so SelectedDetonator and SelectedPrimer raise no
            ' change notice.
            m_SelectedDetonator = Nothing
            m_SelectedPrimer = Nothing

        Else
            Dim activeIsSelected = False
            Dim primersTheSame = True
            Dim detonatorsTheSame = True
            ' Every later row is compared with the first row using Object.Equals, so the result
            ' depends on how the Primer and Detonator types define equality; two Nothing values
            ' count as the same. Example: rows A (primer P, detonator D1) and B (primer P,
            ' detonator D2) with B active give a single primer, no single detonator,
            ' SelectedDetonator D1, and B stays active.
            Dim firstPrimer = SelectedRows(0).AssociatedPrimingPoint.Primer
            Dim firstDetanator = SelectedRows(0).AssociatedPrimingPoint.Detonator
            For Each selectedRow In SelectedRows

                '= if the selected things contain the current ActivePrimingPoint, keep that instead. otherwise make it the first selected grid row's priming point
                If selectedRow.AssociatedPrimingPoint Is _primingPointProject.ActivePrimingPoint Then
                    activeIsSelected = True
                End If
                ' The first row is checked only for being the active point; it is never compared
                ' with itself.
                If selectedRow Is SelectedRows(0) Then Continue For

                If Not Object.Equals(firstPrimer, selectedRow.AssociatedPrimingPoint.Primer) Then
                    primersTheSame = False
                End If
                If Not Object.Equals(firstDetanator, selectedRow.AssociatedPrimingPoint.Detonator) Then
                    detonatorsTheSame = False
                End If
            Next

            IsSingleDetonatorSelected = detonatorsTheSame
            m_SelectedDetonator = firstDetanator
            DetonatorButtonTooltipText = If(detonatorsTheSame, My.Resources.UI_Strings.str_Open_a_read_only_view_of_the_selected_detonator, My.Resources.UI_Strings.str_Selected_rows_must_contain_the_same_detonator)

            IsSinglePrimerSelected = primersTheSame
            m_SelectedPrimer = firstPrimer
            PrimerButtonTooltipText = If(primersTheSame, My.Resources.UI_Strings.str_Open_a_read_only_view_of_the_selected_primer, My.Resources.UI_Strings.str_Selected_rows_must_contain_the_same_primer)

            ' Rewritten only when needed, so an active point that is already in the selection
            ' stays active even when it is not the first row.
            If Not activeIsSelected Then
                _primingPointProject.ActivePrimingPoint = SelectedRows.First().AssociatedPrimingPoint
            End If

        End If
    End Sub

    ''' <summary>
    ''' Charges come from ChargePositionComparer.GetHoleSortedCharges, so rows follow charge order
    ''' within the hole and point order within each charge. theSlot is passed unchanged to every
    ''' row.
    ''' </summary>
    Private Function GetPrimingPointBindingRowsForHole(theRingEntity As RingEntity, theHole As Hole, Optional theSlot As Slot = Nothing) As List(Of PrimingPointGridBindingRow)
        If theRingEntity Is Nothing OrElse theHole Is Nothing Then Return New List(Of PrimingPointGridBindingRow)
        Dim bindingRows = New List(Of PrimingPointGridBindingRow)
        For Each aCharge In ChargePositionComparer.GetHoleSortedCharges(theHole, True)
            If aCharge IsNot Nothing Then
                bindingRows.AddRange(GetPrimingPointBindingRowsForCharge(theRingEntity, theHole, aCharge, theSlot))
            End If
        Next
        Return bindingRows
    End Function

    Private Function GetPrimingPointBindingRowsForCharge(theRingEntity As RingEntity, theHole As Hole, theCharge As Charge, Optional theSlot As Slot = Nothing) As List(Of PrimingPointGridBindingRow)
        ' The null guards give an empty list. Each non-null point becomes one row carrying its
        ' charge, hole, ring entity and optional slot, in the order GetSortedPrimingPointsInCharge
        ' returns.
        If theCharge Is Nothing OrElse theRingEntity Is Nothing OrElse theHole Is Nothing Then Return New List(Of PrimingPointGridBindingRow)

        Dim bindingRows = New List(Of PrimingPointGridBindingRow)
        For Each point In PrimingPointPositionComparer.GetSortedPrimingPointsInCharge(theCharge, True)
            If point IsNot Nothing Then
                bindingRows.Add(New PrimingPointGridBindingRow(point, theCharge, theHole, theRingEntity, theSlot))
            End If
        Next
        Return bindingRows
    End Function

    ''' <summary>
    ''' Puts the holes and the ring's slot into one Object list, so RingEntityItemPositionComparer
    ''' can order them together. The slot then adds rows for each of its holes, and each of those
    ''' rows is tagged with the slot.
    ''' </summary>
    Private Function GetAllPrimingPointBindingRows(theRingEntity As RingEntity) As List(Of PrimingPointGridBindingRow)
        If theRingEntity Is Nothing Then Return New List(Of PrimingPointGridBindingRow)

        Dim bindingRows = New List(Of PrimingPointGridBindingRow)
        If theRingEntity IsNot Nothing AndAlso theRingEntity.Ring IsNot Nothing Then
            Dim items As New List(Of Object)

            ' Reads the holes through the project's active ring entity. UpdateAllTheRows passes
            ' that same entity as theRingEntity.
            items.AddRange(_primingPointProject.ActiveRingEntity.Ring.Holes.ToList())
            If theRingEntity.Ring.Slot IsNot Nothing Then items.Add(theRingEntity.Ring.Slot)
            '= nice part is tht even though it's an object list, it'll still sort correctly
            items.Sort(New RingEntityItemPositionComparer(theRingEntity))

            For Each o In items
                If TypeOf o Is Hole Then
                    Dim h = CType(o, Hole)
                    bindingRows.AddRange(GetPrimingPointBindingRowsForHole(theRingEntity, h))

                ElseIf TypeOf o Is Slot Then
                    Dim s = CType(o, Slot)
                    ' Slot holes are not sorted by the comparer; they keep the order of s.Holes.
                    For Each h In s.Holes
                        bindingRows.AddRange(GetPrimingPointBindingRowsForHole(theRingEntity, h, s))
                    Next

                End If
            Next

        End If

        Return bindingRows

    End Function

    ''' <summary>
    ''' Gives each row the id returned by its charge's GetId(False). Runs over the whole list after
    ''' every rebuild.
    ''' </summary>
    Private Sub UpdatePrimingPointBindingRowsIDReference()
        If PrimingPointsBindingRows Is Nothing Then Exit Sub
        For Each row As PrimingPointGridBindingRow In PrimingPointsBindingRows
            Dim holeSortedCharges = ChargePositionComparer.GetHoleSortedCharges(row.AssociatedHole, True)
            Dim chargeId = row.AssociatedCharge.GetId(False)
            row.UpdateChargeId(chargeId)
        Next
    End Sub

    ''' <summary>
    ''' Maps each charge's BlastId, used as an index into the active scenario's Blasts list, to that
    ''' blast's Id. Example: BlastId 2 with three blasts gives Blasts(2).Id; BlastId 3 or -1 gives
    ''' String.Empty.
    ''' </summary>
    Private Sub UpdatePrimingPointBindingRowsBlastReference()
        If PrimingPointsBindingRows Is Nothing Then Exit Sub
        ' Without an active scenario nothing is written, so rows keep the blast ids they had.
        If _primingPointProject Is Nothing OrElse _primingPointProject.ActiveScenario Is Nothing Then Exit Sub
        For Each row As PrimingPointGridBindingRow In Me.PrimingPointsBindingRows
            Dim refId = String.Empty
            ' OrElse stops at the first test that is true, so the indexer is read only after the
            ' range checks pass. Any failing case leaves refId empty.
            If row.AssociatedCharge Is Nothing OrElse row.AssociatedCharge.BlastId = -1 OrElse _primingPointProject.ActiveScenario.Blasts.Count <= 0 OrElse row.AssociatedCharge.BlastId >= _primingPointProject.ActiveScenario.Blasts.Count OrElse _primingPointProject.ActiveScenario.Blasts(row.AssociatedCharge.BlastId) Is Nothing Then
            Else
                refId = _primingPointProject.ActiveScenario.Blasts(row.AssociatedCharge.BlastId).Id
            End If
            row.UpdateBlast(refId)
        Next
    End Sub

    Private Sub UpdateSelectedRows()
        '= get all the selected PrimingPointGridBindingRows corresponding to the active primingpoints from the project and set them
        SelectedRows = GetSelectedPrimingPointsInProject()
    End Sub

    Private Sub UpdatePrimingPointBindingRowsOrderIndex()
        '= sort the entire list and renumber the order index of each row

        If PrimingPointsBindingRows Is Nothing Then Exit Sub
        If Not PrimingPointsBindingRows.Any Then Exit Sub

        ' The theme chooses clockwise or counterclockwise ring order; both depth orders are toe to
        ' collar.
        Dim sort = If(_settings.Theme.SortHoleListingsTableCW, PrimingPointBindingRowComparer.CircularOrder.Clockwise, PrimingPointBindingRowComparer.CircularOrder.CounterClockwise)
        Dim comparer As New PrimingPointBindingRowComparer(sort,
                                                              PrimingPointBindingRowComparer.Order.ToeToCollar,
                                                              PrimingPointBindingRowComparer.Order.ToeToCollar)

        ' Sorts a copy, so the grid list keeps its order. Each row is told its position in the
        ' sorted copy. Example: rows A, B, C that sort as B, A, C get indices A=1, B=0, C=2.
        Dim selectedRowsInGrid = PrimingPointsBindingRows.ToList()
        selectedRowsInGrid.Sort(comparer)

        For Each row As PrimingPointGridBindingRow In selectedRowsInGrid
            row.UpdateOrderIndex(selectedRowsInGrid.IndexOf(row))
        Next

    End Sub

    ''' <summary>
    ''' Asks each row to recompute its row properties. Needs both a row list and an active scenario.
    ''' Runs after pending actions are performed, and on scenario, global settings and charge-hole
    ''' changes.
    ''' </summary>
    Private Sub UpdatePrimingPointBindingRowsEditMode()
        If PrimingPointsBindingRows Is Nothing Then Exit Sub
        If _primingPointProject Is Nothing OrElse _primingPointProject.ActiveScenario Is Nothing Then Exit Sub
        For Each row As PrimingPointGridBindingRow In Rows
            row.UpdateRowProperties()
        Next
    End Sub

    ''' <summary>
    ''' Called from OnActiveColumnChanged; each row refreshes its read-only state.
    ''' </summary>
    Private Sub UpdateCellEditModes()
        For Each row As PrimingPointGridBindingRow In Rows
            row.RefreshReadonly()
        Next
    End Sub

#Region "EventHandlers"
    Private Sub OnActiveRingEntityChanged(a As Object, e As EventArgs)
        UpdateAllTheRows()
    End Sub

    ''' <summary>
    ''' Only the clockwise-sort flag affects order indices; other theme changes are ignored here.
    ''' </summary>
    Private Sub OnThemePropertyChanged(a As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = NameOf(Me._settings.Theme.SortHoleListingsTableCW) Then
            UpdatePrimingPointBindingRowsOrderIndex()
        End If
    End Sub

    Private Sub OnActiveSelectedRingChanged(a As Object)
        UpdateAllTheRows()
    End Sub

    Private Sub OnPrimingPointGridBindingRowsChanged(a As Object)
        UpdateAllTheRows()
    End Sub

    Private Sub OnPrimingPointGridBindingRowsCollectionChanged(a As Object)
        UpdateAllTheRows()
    End Sub

    ''' <summary>
    ''' The collection change details are not inspected; any change rebuilds the whole grid.
    ''' </summary>
    Private Sub OnBlastsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        UpdateAllTheRows()
    End Sub

    Private Sub OnPrimingPointsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        UpdateAllTheRows()
    End Sub

    Private Sub OnChargesChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        UpdateAllTheRows()
    End Sub

    ''' <summary>
    ''' A charge change only refreshes blast ids; rows are not rebuilt.
    ''' </summary>
    Private Sub OnChargeChanged(a As Object, e As EventArgs)
        UpdatePrimingPointBindingRowsBlastReference()
    End Sub

    Private Sub OnActiveProjectPropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' Announces Settings again, but the cached _gridSettings object is fetched again only in
        ' UpdateGridSettingsReference.
        If e.PropertyName = NameOf(Me._primingPointProject.ActiveProject.DisplaySettings) Then
            OnPropertyChanged(NameOf(Settings))
        End If
    End Sub

    Private Sub OnActiveScenarioPropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' NameOf gives "ActiveScenario", so only a change reported under that name refreshes row
        ' edit modes.
        If e.PropertyName = NameOf(Me._primingPointProject.ActiveScenario) Then
            UpdatePrimingPointBindingRowsEditMode()
        End If
    End Sub

    Private Sub OnGlobalSettingsPropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' Every global settings change refreshes edit modes. A Theme change also renumbers rows,
        ' because the sort direction lives on the theme.
        UpdatePrimingPointBindingRowsEditMode()
        If e.PropertyName = NameOf(Me._settings.Theme) Then
            UpdatePrimingPointBindingRowsOrderIndex()
        End If
    End Sub

    Private Sub OnChargePropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' A charge moved to another hole refreshes edit modes; a BlastId change refreshes only the
        ' blast ids.
        If e.PropertyName = NameOf(Charge.Hole) Then
            UpdatePrimingPointBindingRowsEditMode()
        ElseIf e.PropertyName = NameOf(Charge.BlastId) Then
            UpdatePrimingPointBindingRowsBlastReference()
        End If
    End Sub

    ''' <summary>
    ''' Moves the PropertyChanged handler from the old grid settings to the current ones, and
    ''' subscribes the display-settings event again. Because each add follows a remove, repeated
    ''' calls keep a single subscription; VB AddHandler would otherwise stack duplicates. The method
    ''' then rebuilds rows, announces Settings and raises GridSettingsUpdated.
    ''' </summary>
    Private Sub UpdateGridSettingsReference(a As Object)
        If _primingPointProject Is Nothing Then Exit Sub

        If _gridSettings IsNot Nothing Then
            RemoveHandler _gridSettings.PropertyChanged, AddressOf OnGridSettingsPropertyChanged
        End If
        RemoveHandler _primingPointProject.ActiveProject_PrimingPointGridDisplaySettings_PropertyChanged, AddressOf OnActiveProjectPrimingPointGridDisplaySettingsPropertyChanged

        '= LayoutGridSettings, LayoutTheme, etc the bindable data
        If _primingPointProject.ActiveProject IsNot Nothing AndAlso _primingPointProject.ActiveProject.DisplaySettings IsNot Nothing Then
            _gridSettings = _primingPointProject.ActiveProject.DisplaySettings.PrimingPointLayoutGrid
        End If
        ' If the new project had no display settings, this puts the handler back on the old object
        ' kept in _gridSettings.
        If _gridSettings IsNot Nothing Then
            AddHandler _gridSettings.PropertyChanged, AddressOf OnGridSettingsPropertyChanged
        End If
        AddHandler _primingPointProject.ActiveProject_PrimingPointGridDisplaySettings_PropertyChanged, AddressOf OnActiveProjectPrimingPointGridDisplaySettingsPropertyChanged

        UpdateAllTheRows()
        OnPropertyChanged(NameOf(Settings))
        RaiseEvent GridSettingsUpdated()
    End Sub

    Private Sub OnActiveProjectPrimingPointGridDisplaySettingsPropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' ShowTrailingZeros is computed from the columns, so a DisplayTrailingZeros change is
        ' passed on under its name. Every change also raises GridSettingsUpdated.
        If e.PropertyName = NameOf(DecimalColumnDisplaySettings.DisplayTrailingZeros) Then
            OnPropertyChanged(PI_SHOW_TRAILING_ZEROS)
        End If
        RaiseEvent GridSettingsUpdated()
    End Sub

    Private Sub OnGridSettingsPropertyChanged(a As Object, e As PropertyChangedEventArgs)
        ' A DisplayMode change rebuilds rows for the new mode. A Units change announces all four
        ' IsUnits flags again, since they are derived and have no setters.
        If e.PropertyName = NameOf(Me.Settings.DisplayMode) Then
            UpdateAllTheRows()
        ElseIf e.PropertyName = NameOf(Me.Settings.Units) Then
            OnPropertyChanged(PI_IS_UNITS_METRIC)
            OnPropertyChanged(PI_IS_UNITS_IMPERIAL)
            OnPropertyChanged(PI_IS_UNITS_PROJECT)
            OnPropertyChanged(PI_IS_UNITS_COLUMN_SPECIFIC)
        End If
    End Sub

    Private Sub OnSelectedHoleChanged(a As Object)
        ' Hole changes matter only in SelectedHole mode; in other modes the rows stay as they are.
        If Me.Settings.DisplayMode = PrimingPointsGridSettings.PrimingPointGridDisplayMode.SelectedHole Then
            UpdateAllTheRows()
        End If
    End Sub

    Private Sub OnPrimingPointsCollectionChanged(sender As Object)
        UpdateAllTheRows()
    End Sub

    Private Sub OnActiveScenarioChanged(a As Object)
        UpdateAllTheRows()
    End Sub

    Private Sub OnActiveProjectPropertyChanging(primingPointEventTypes As ProjectInteractionObject.SupppresionEventType)
        ' Acts only on event types that are in the argument and not currently in EventsToSuppress.
        ' Property changes refresh edit modes and collection changes rebuild rows; both can happen
        ' in one call.
        If primingPointEventTypes.HasFlag(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged) Then
            If Not _primingPointProject.EventsToSuppress.HasFlag(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged) Then
                UpdatePrimingPointBindingRowsEditMode()
            End If
        End If
        If primingPointEventTypes.HasFlag(ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged) AndAlso Not _primingPointProject.EventsToSuppress.HasFlag(ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged) Then
            UpdateAllTheRows()
        End If
    End Sub

    Private Sub OnPrimingPointGridProjectUnitSystemChanged(a As Object, e As PropertyChangedEventArgs)
        ' Only the Metric property name triggers a rebuild; other project property changes are
        ' ignored here.
        If e.PropertyName = NameOf(_primingPointProject.ActiveProject.Metric) Then
            UpdateAllTheRows()
        End If
    End Sub

    Private Sub OnActiveChargeChanged(a As Object)
        ' In SelectedCharge mode the rows follow the charge. In SelectedHole mode only the
        ' selection is worked out again, and that is skipped while the active ring is changing,
        ' since the ring change handler rebuilds rows. Other modes do nothing.
        Select Case Me.Settings.DisplayMode
            Case PrimingPointsGridSettings.PrimingPointGridDisplayMode.SelectedCharge
                UpdateAllTheRows()
            Case PrimingPointsGridSettings.PrimingPointGridDisplayMode.SelectedHole
                If _primingPointProject Is Nothing Then Exit Sub
                If _primingPointProject.IsActiveRingChanging Then Exit Sub
                UpdateSelectedRows()
        End Select
    End Sub

    Private Sub OnActivePrimingPointChanged(a As Object)
        If _primingPointProject Is Nothing Then Exit Sub
        ' Skipped while IsActiveRingChanging is set; otherwise the rows holding the new active
        ' point become the selection.
        If _primingPointProject.IsActiveRingChanging Then Exit Sub
        UpdateSelectedRows()
    End Sub

    Private Sub OnActiveColumnChanged(a As Object, e As EventArgs)
        UpdateCellEditModes()
    End Sub

    ''' <summary>
    ''' Adds or removes the same five handlers on every row. The Rows setter calls it in pairs, so
    ''' only the current list is subscribed.
    ''' </summary>
    Private Sub AttachRowEvents(theRows As BindingList(Of PrimingPointGridBindingRow), attach As Boolean)
        If theRows Is Nothing OrElse theRows.Count = 0 Then Exit Sub
        For Each row As PrimingPointGridBindingRow In theRows
            If row Is Nothing Then Continue For
            If attach Then
                AddHandler row.PositionChangedInGrid, AddressOf OnRowPositionChangedInGrid
                AddHandler row.PrimerChangedInGrid, AddressOf OnRowPrimerChangedInGrid
                AddHandler row.DetonatorChangedInGrid, AddressOf OnRowDetonatorChangedInGrid
                AddHandler row.DelayChangedInGrid, AddressOf OnRowDelayChangedInGrid
                AddHandler row.DelayNumberChangedInGrid, AddressOf OnRowDelayNumberChangedInGrid
            Else
                RemoveHandler row.PositionChangedInGrid, AddressOf OnRowPositionChangedInGrid
                RemoveHandler row.PrimerChangedInGrid, AddressOf OnRowPrimerChangedInGrid
                RemoveHandler row.DetonatorChangedInGrid, AddressOf OnRowDetonatorChangedInGrid
                RemoveHandler row.DelayChangedInGrid, AddressOf OnRowDelayChangedInGrid
                RemoveHandler row.DelayNumberChangedInGrid, AddressOf OnRowDelayNumberChangedInGrid
            End If
        Next
    End Sub

    Private Sub OnRowPositionChangedInGrid(sender As Object, position As Double)
        Dim point = TryCast(sender, PrimingPoint)
        If point Is Nothing OrElse point.Charge Is Nothing Then Exit Sub
        ' Edits are not applied at once. Each queues a PrimingPointGridAction with the action
        ' method, a one-item point list, a Nothing third argument and the prompt setting as read
        ' now, not when it runs. The sender must be the PrimingPoint itself, and points without a
        ' charge are dropped.
        _pendingActions.Add(New PrimingPointGridAction(Of Double)(AddressOf _settings.Actions.UpdatePrimingPointPosition, (New PrimingPoint() {point}).ToList(), Nothing, position, Me.Settings.PromptToKeepManualEdits))
    End Sub

    Private Sub OnRowPrimerChangedInGrid(sender As Object, thePrimer As Primer)
        Dim point = TryCast(sender, PrimingPoint)
        If point Is Nothing OrElse point.Charge Is Nothing Then Exit Sub
        ' Queued the same way as a position edit, for the primer product.
        _pendingActions.Add(New PrimingPointGridAction(Of Primer)(AddressOf _settings.Actions.UpdatePrimingPointPrimerProduct, (New PrimingPoint() {point}).ToList(), Nothing, thePrimer, Me.Settings.PromptToKeepManualEdits))
    End Sub

    Private Sub OnRowDetonatorChangedInGrid(sender As Object, theDetonator As Detonator)
        Dim point = TryCast(sender, PrimingPoint)
        If point Is Nothing OrElse point.Charge Is Nothing Then Exit Sub
        ' Queued the same way as a position edit, for the detonator product.
        _pendingActions.Add(New PrimingPointGridAction(Of Detonator)(AddressOf _settings.Actions.UpdatePrimingPointDetonatorProduct, (New PrimingPoint() {point}).ToList(), Nothing, theDetonator, Me.Settings.PromptToKeepManualEdits))
    End Sub

    Private Sub OnRowDelayChangedInGrid(sender As Object, delay As Integer?)
        Dim point = TryCast(sender, PrimingPoint)
        If point IsNot Nothing AndAlso point.Charge IsNot Nothing Then
            ' The nullable delay is passed as given, so clearing the cell queues Nothing as the
            ' new value.
            _pendingActions.Add(New PrimingPointGridAction(Of Integer?)(AddressOf _settings.Actions.UpdatePrimingPointDelay, (New PrimingPoint() {point}).ToList(), Nothing, delay, Me.Settings.PromptToKeepManualEdits))
        End If
    End Sub

    Private Sub OnRowDelayNumberChangedInGrid(sender As Object, delayNumber As Integer?)
        Dim point = TryCast(sender, PrimingPoint)
        If point IsNot Nothing AndAlso point.Charge IsNot Nothing Then
            ' Queued like the delay edit, with a nullable delay number.
            _pendingActions.Add(New PrimingPointGridAction(Of Integer?)(AddressOf _settings.Actions.UpdatePrimingPointDelayNumber, (New PrimingPoint() {point}).ToList(), Nothing, delayNumber, Me.Settings.PromptToKeepManualEdits))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Edits the live grid settings object. Inside the Main window it opens as a child form;
    ''' elsewhere it opens modally over parent. Without settings nothing opens.
    ''' </summary>
    Public Sub OpenSettings(parent As Windows.Forms.Control)
        Dim Dialog As PrimingPointsGridSettingsForm
        If Me.Settings Is Nothing Then
            Exit Sub
        End If
        Dialog = New PrimingPointsGridSettingsForm(_settings, Me.Settings)
        If TypeOf parent Is Main Then
            CType(parent, Main).ShowChildForm(Dialog)
        Else
            Dialog.ShowDialog(parent)
        End If
    End Sub

    Public Sub ActivateMetricUnit()
        ' Writes Settings.Units directly, bypassing the Units property, so the only notices come
        ' from the settings object's own event.
        If Me.Settings IsNot Nothing Then Me.Settings.Units = GridUnits.Metric
    End Sub

    Public Sub ActivateImperialUnit()
        If Me.Settings IsNot Nothing Then Me.Settings.Units = GridUnits.Imperial
    End Sub
    Public Sub ActivateProjectUnit()
        If Me.Settings IsNot Nothing Then Me.Settings.Units = GridUnits.Project
    End Sub
    Public Sub ActivateColumnSpecificUnit()
        If Me.Settings IsNot Nothing Then Me.Settings.Units = GridUnits.ColumnSpecific
    End Sub

    ''' <summary>
    ''' Lowers each decimal column by one digit, stopping at zero per column. Example: columns at 0
    ''' and 3 become 0 and 2.
    ''' </summary>
    Public Sub DecreaseDecimalDigits()
        If Me.Settings Is Nothing OrElse Me.Settings.ColumnSettings Is Nothing Then Exit Sub
        For Each c As BasicColumnDisplaySettings In Me.Settings.ColumnSettings
            Dim column = TryCast(c, DecimalColumnDisplaySettings)
            If Not column Is Nothing AndAlso column.Digits > 0 Then
                column.Digits -= 1
            End If
        Next
    End Sub
    Public Sub IncreaseDecimalDigits()
        If Me.Settings Is Nothing OrElse Me.Settings.ColumnSettings Is Nothing Then Exit Sub
        For Each c As BasicColumnDisplaySettings In Me.Settings.ColumnSettings
            Dim column = TryCast(c, DecimalColumnDisplaySettings)
            If column Is Nothing Then Continue For
            ' Raises each decimal column by one, capped at 10. Example: columns at 2 and 10 become
            ' 3 and 10.
            If column.Digits < 10 Then
                column.Digits += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs queued grid edits in the order they were made, empties the queue, then refreshes row
    ''' edit modes. If a command throws, Clear is not reached and the whole queue remains.
    ''' </summary>
    Public Sub PerformPendingActions(parent As Windows.Forms.Control)

        If Me.Settings IsNot Nothing Then
            If Me.Settings.PromptToKeepManualEdits Then
            Else
            End If
        End If
        If _pendingActions IsNot Nothing Then
            For Each cmd As ICommandExecutor In _pendingActions
                cmd.Execute()
            Next
            _pendingActions.Clear()
        End If
        UpdatePrimingPointBindingRowsEditMode()

    End Sub

    Public Sub OpenHelpFile()
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_PRIMING_POINTS_GRID)
    End Sub

    Public Sub DeleteRows(Optional rows As List(Of PrimingPointGridBindingRow) = Nothing)
        ' Defaults to the current selection. An empty list returns without calling the action;
        ' otherwise the action gets the points, Nothing as its second argument and the grid's
        ' prompt setting.
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        If Not primingPoints.Any Then Exit Sub
        _settings.Actions.DeletePrimingPoints(primingPoints.ToList(), Nothing, Me.Settings.PromptToKeepManualEdits)
    End Sub

    ''' <summary>
    ''' Offers every detonator from the active repository in a selector, using the project's unit
    ''' system. Only an OK result applies the chosen detonator, to all given points in one action
    ''' call.
    ''' </summary>
    Public Sub UpdateDetonators(Optional rows As List(Of PrimingPointGridBindingRow) = Nothing)
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        If _settings?.ActiveRepository?.Detonators?.Items() Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        If Not primingPoints.Any Then Exit Sub
        Dim selector = New DetonatorSelector(_settings.ActiveRepository.Detonators.Items().ToList(), _settings.ActiveProject.Metric)
        If selector.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        _settings.Actions.UpdatePrimingPointDetonatorProduct(primingPoints.ToList(), selector.SelectedDetonator, Nothing, Me.Settings.PromptToKeepManualEdits)
    End Sub

    ''' <summary>
    ''' Same flow as UpdateDetonators, but the selector is filled from the repository's primers and
    ''' the chosen primer is applied.
    ''' </summary>
    Public Sub UpdatePrimers(Optional rows As List(Of PrimingPointGridBindingRow) = Nothing)
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        If _settings?.ActiveRepository?.Detonators?.Items() Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        If Not primingPoints.Any Then Exit Sub
        Dim selector = New PrimerSelector(_settings.ActiveRepository.Primers.Items().ToList(), _settings.ActiveProject.Metric)
        If selector.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        _settings.Actions.UpdatePrimingPointPrimerProduct(primingPoints.ToList(), selector.SelectedPrimer, Nothing, Me.Settings.PromptToKeepManualEdits)
    End Sub

    Public Sub UpdatePrimingPointPosition(Optional rows As List(Of PrimingPointGridBindingRow) = Nothing)
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        If Not primingPoints.Any Then Exit Sub
        ' The unit comes from the position column for the grid's Units and the project's unit
        ' system. It is cast to Length.Unit so the prompt can name it and the entry can be
        ' converted.
        Dim unit As Integer = Settings.PrimingPointPositionColumnSettings.GetUnit(Settings.Units, _settings.ActiveProject.Metric, 1, 3)
        Dim positionUnit As Length.Unit = CType(unit, Length.Unit)
        Dim position As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Position, Length.getName(positionUnit)), My.Resources.UI_Strings.str_Priming_Point4, "", False)
        Dim positionAsDouble As Double
        ' Blank input, or text that Double.TryParse rejects under the current culture, cancels
        ' without a message.
        If String.IsNullOrEmpty(position) OrElse Not Double.TryParse(position, positionAsDouble) Then Exit Sub
        ' The action always receives inches; a value in any other resolved unit is converted
        ' first, and an inch value passes through unchanged.
        If unit <> Length.Unit.INCH Then
            positionAsDouble = UUBase.Common.Math.Units.Length.Convert(positionAsDouble, positionUnit, UUBase.Common.Math.Units.Length.Unit.INCH)
        End If
        _settings.Actions.UpdatePrimingPointPosition(primingPoints.ToList(), positionAsDouble, Nothing, Me.Settings.PromptToKeepManualEdits)
    End Sub

    Public Sub UpdatePrimingPointDelay(Optional ByVal rows As List(Of PrimingPointGridBindingRow) = Nothing)
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        ' No value is gathered here. The action receives the points, a Nothing control and the
        ' prompt setting, and an empty selection still reaches it.
        _settings.Actions.UpdatePrimingPointDelay(primingPoints.ToList(), CType(Nothing, Windows.Forms.Control), Me.Settings.PromptToKeepManualEdits)
    End Sub

    Public Sub UpdatePrimingPointDelayNumber(Optional rows As List(Of PrimingPointGridBindingRow) = Nothing)
        If rows Is Nothing Then rows = SelectedRows
        If rows Is Nothing Then Exit Sub
        If _settings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then Exit Sub
        Dim primingPoints = rows.Select(Of PrimingPoint)(Function(r) r.AssociatedPrimingPoint)
        ' Same shape as the delay call, for delay numbers: no value is gathered and an empty
        ' selection is still passed on.
        _settings.Actions.UpdatePrimingPointDelayNumber(primingPoints.ToList(), CType(Nothing, Windows.Forms.Control), Me.Settings.PromptToKeepManualEdits)
    End Sub
End Class
