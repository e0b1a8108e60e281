' Drives a grid for typing in surveyed hole positions. Choosing a source scenario clones it under
' a fresh unique name, and choosing its ring set clones that set into an editable working copy
' with one BindingEntry row per hole. Holes already marked surveyed are set aside when the copy is
' made, and slot holes are folded into their rings. Each edit to a coordinate, length or rotation
' column reconverts that row's hole according to EntryType and the charge rule from CopyCharges
' and ChargePositions. AcceptSurveyData puts the set-aside data back, swaps the working ring set
' into the cloned scenario, trims charges or blasts, and makes that scenario the project's active
' one. GlobalSettings must be assigned before SourceScenario and before accepting, since both read
' its ActiveProject.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Imports UU_IO

Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Modules

Public Class SurveyedHoles_ManualImport_Controller
    Implements INotifyPropertyChanged


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
    ''' <summary>
    ''' Raised by PopulateRows once Rows has been refilled with change notification off, so a bound
    ''' grid must rebind rather than rely on ListChanged.
    ''' </summary>
    Public Event GridDataRebindRequired(sender As Object, e As EventArgs)

    Public Sub OnRebindRequired()
        RaiseEvent GridDataRebindRequired(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Raised after one row is reapplied by BindingEntryChanged, or after all rows are reapplied by
    ''' CellsChangeEnded.
    ''' </summary>
    Public Event RowDataUpdated(sender As Object, e As EventArgs)

    Public Sub OnRowDataUpdated()
        RaiseEvent RowDataUpdated(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Raised at the end of every set-aside pass in CreateNewRingSet(RingSet), even when nothing
    ''' was removed.
    ''' </summary>
    Public Event SurveyedEntriesRemoved(sender As Object, e As EventArgs)

    Public Sub OnSurveyedEntriesRemoved()
        RaiseEvent SurveyedEntriesRemoved(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Holes taken out of partly surveyed rings of the working copy, keyed by hole, with the Id of
    ''' the RingEntity they came from. AcceptSurveyData reattaches them, and the map is rebuilt on
    ''' every clone.
    ''' </summary>
    Private mUnDrilledHolesMap As Dictionary(Of Hole, String)
    ''' <summary>
    ''' Ring entities whose holes were all surveyed. They are removed from the working copy on clone
    ''' and appended back in AcceptSurveyData.
    ''' </summary>
    Private mUnDrilledRingEntities As List(Of RingEntity)

    ''' <summary>
    ''' Maps each hole of the working copy to the hole with the same ring entity Id and hole Id in
    ''' the source ring set. Holes with no match get no entry.
    ''' </summary>
    Private mOldHoleToNewHoleMap As Dictionary(Of Hole, Hole)

    Private mGlobalSettings As GlobalSettings
    Public Const PI_GLOBAL_SETTINGS As String = "GlobablSettings"
    ''' <summary>
    ''' Write-only. Its ActiveProject is read when naming the cloned scenario and when accepting, so
    ''' it must be assigned first.
    ''' </summary>
    Public WriteOnly Property GlobalSettings As GlobalSettings
        Set(ByVal value As GlobalSettings)
            If Not mGlobalSettings Is value Then
                mGlobalSettings = value
                OnPropertyChanged(PI_GLOBAL_SETTINGS)
            End If
        End Set
    End Property

    Private mSelectedRingSet As RingSet
    Public Const PI_SELECTED_RINGSET As String = "SelectedRingSet"
    ''' <summary>
    ''' The editable clone of SourceRingSet that the rows edit. It is Nothing when no source ring
    ''' set is chosen.
    ''' </summary>
    Public ReadOnly Property SelectedRingSet As RingSet
        Get
            Return mSelectedRingSet
        End Get
    End Property

    Private mNewScenario As Scenario
    ''' <summary>
    ''' Clone of SourceScenario, renamed by GenerateNewScenarioCaption, that AcceptSurveyData adds
    ''' to the active project.
    ''' </summary>
    Public ReadOnly Property NewScenario As Scenario
        Get
            Return mNewScenario
        End Get
    End Property

    Private mRows As BindingList(Of BindingEntry)
    Public Const PI_ROWS As String = "Rows"
    Public ReadOnly Property Rows As BindingList(Of BindingEntry)
        Get
            ' Created lazily so the ListChanged handler is attached exactly once. The getter never
            ' returns Nothing.
            If Me.mRows Is Nothing Then
                Me.mRows = New BindingList(Of BindingEntry)
                AddHandler Me.mRows.ListChanged, AddressOf BindingEntryChanged
                OnPropertyChanged(PI_ROWS)
            End If
            Return Me.mRows
        End Get
    End Property

    Private mSourceScenario As Scenario
    Public Const PI_SOURCE_SCENARIO As String = "SourceScenario"
    Public Property SourceScenario As Scenario
        Get
            Return mSourceScenario
        End Get
        Set(ByVal value As Scenario)
            ' Reference equality is checked first and then Equals, so a different but equal
            ' scenario is ignored.
            If Not value Is mSourceScenario Then
                If mSourceScenario Is Nothing OrElse Not mSourceScenario.Equals(value) Then
                    mSourceScenario = value
                    If Not mSourceScenario Is Nothing Then
                        mNewScenario = mSourceScenario.Clone()
                        ' If cloning yields Nothing the setter stops here. The source is already
                        ' stored, but no notification is raised and the ring set is left as it
                        ' was.
                        If mNewScenario Is Nothing Then
                            Return
                        End If
                        ' Throws if GlobalSettings was never assigned. With no active project, the
                        ' caption falls back to the default surveyed-scenario resource string.
                        mNewScenario.ID = GenerateNewScenarioCaption(mNewScenario.ID, mGlobalSettings.ActiveProject)
                    End If
                    OnPropertyChanged(PI_SOURCE_SCENARIO)
                    If Not mNewScenario Is Nothing Then
                        ' Going through the property rather than the field re-clones the working
                        ' copy and rebuilds the rows.
                        SourceRingSet = mNewScenario.ActiveRingSet
                    End If
                End If
            End If
        End Set
    End Property

    Private mSourceRingSet As RingSet
    Public Const PI_SOURCE_RING_SET As String = "SourceRingSet"
    Public Property SourceRingSet As RingSet
        Get
            Return mSourceRingSet
        End Get
        Set(ByVal value As RingSet)
            If Not value Is mSourceRingSet Then
                If mSourceRingSet Is Nothing OrElse Not mSourceRingSet.Equals(value) Then
                    ' Any values already typed into rows are discarded, because the working copy
                    ' is re-cloned from the new set.
                    mSourceRingSet = value
                    ' populate the new ring set
                    CreateNewRingSet()
                    OnPropertyChanged(PI_SOURCE_RING_SET)
                End If
            End If
        End Set
    End Property

    Private mEntryType As SurveyedHoles_ManualImportForm2.EntryType
    Public Const PI_ENTRY_TYPE As String = "EntryType"
    Public Property EntryType As SurveyedHoles_ManualImportForm2.EntryType
        Get
            Return mEntryType
        End Get
        Set(ByVal value As SurveyedHoles_ManualImportForm2.EntryType)
            ' Changing the entry type re-clones the ring set, so rows typed under the old type are
            ' lost rather than reinterpreted.
            If Not value = mEntryType Then
                mEntryType = value
                CreateNewRingSet()
                OnPropertyChanged(PI_ENTRY_TYPE)
            End If
        End Set
    End Property

    Private mCopyCharges As SurveyedHoles_ManualImportForm2.ChargingEnum
    Public Const PI_COPY_CHAGES As String = "CopyCharges"
    Public Property CopyCharges As SurveyedHoles_ManualImportForm2.ChargingEnum
        Get
            Return mCopyCharges
        End Get
        Set(ByVal value As SurveyedHoles_ManualImportForm2.ChargingEnum)
            ' Only notifies. The new value affects holes converted afterwards through
            ' GetChargeRuleType, and the charge cleanup in AcceptSurveyData.
            If value <> mCopyCharges Then
                mCopyCharges = value
                OnPropertyChanged(PI_COPY_CHAGES)
            End If
        End Set
    End Property

    Public Const PI_CHARGE_POSITIONS As String = "ChargePositions"
    Private mChargePositions As SurveyedHoles_ManualImportForm2.ChargePositions
    Public Property ChargePositions As SurveyedHoles_ManualImportForm2.ChargePositions
        Get
            Return Me.mChargePositions
        End Get
        Set(ByVal value As SurveyedHoles_ManualImportForm2.ChargePositions)
            ' Only notifies. Rows already converted are not reconverted until they are edited
            ' again.
            If value <> mChargePositions Then
                mChargePositions = value
                OnPropertyChanged(PI_CHARGE_POSITIONS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Commits the working copy into the cloned scenario. Set-aside entities and holes go back
    ''' first, so the per-ring SeparateUnDrilledHoles pass covers them too. The new set is added
    ''' before the source set is removed, and the scenario joins the project before charges are
    ''' trimmed and it is made active.
    ''' </summary>
    Public Sub AcceptSurveyData()

        ' Does nothing when no ring set has been chosen.
        If SourceRingSet Is Nothing OrElse mSelectedRingSet Is Nothing Then
            Return
        End If

        ' The enum is compared with False, so this runs only when CopyCharges has its zero value.
        If CopyCharges = False Then
            mSelectedRingSet.ClearCharges()
        End If


        ' Fully surveyed entities that were set aside on clone are appended after the edited ones.
        mSelectedRingSet.RingEntities.AddRange(mUnDrilledRingEntities)

        For Each kvp As KeyValuePair(Of Hole, String) In mUnDrilledHolesMap
            Dim hole As Hole = kvp.Key
            ' Each set-aside hole goes to the first entity whose Ring.Id equals the stored string.
            ' Holes with no such entity are dropped.
            Dim Re As RingEntity = (From r As RingEntity In Me.mSelectedRingSet.RingEntities
                                  Where String.Equals(kvp.Value, r.Ring.Id)).ElementAtOrDefault(0)
            If Re Is Nothing Then
                Continue For
            End If
            Re.Ring.Holes.Add(hole)
        Next

        For Each r As RingEntity In mSelectedRingSet.RingEntities
            ' Runs over every entity, including the ones just appended.
            UU_IO.SurveyedHoleHelper.SeparateUnDrilledHoles(r.Ring)
        Next

        ' When the ring set was chosen through SourceScenario, mSourceRingSet is the cloned
        ' scenario's original active set, so this swaps the working set in for it.
        Me.mNewScenario.RingSets.Add(mSelectedRingSet)
        Me.mNewScenario.RingSets.Remove(mSourceRingSet)

        ' add new scenario
        Me.mGlobalSettings.ActiveProject.Scenarios.Add(Me.mNewScenario)

        ' charges
        ScenarioExtensions.UpdateBlastsChargeList(Me.mNewScenario)
        ' None deletes charges and blasts. Charges deletes only blasts. Every other value keeps
        ' both and deletes only blast break meshes.
        Select Case Me.mCopyCharges
            Case SurveyedHoles_ManualImportForm2.ChargingEnum.None
                ScenarioExtensions.DeleteAllChargesAndBlasts(Me.mNewScenario)
            Case SurveyedHoles_ManualImportForm2.ChargingEnum.Charges
                ScenarioExtensions.DeleteAllBlasts(Me.mNewScenario)
            Case Else
                ScenarioExtensions.DeleteAllBlastBreakMeshes(Me.mNewScenario)
        End Select


        Me.mNewScenario.Project = Me.mGlobalSettings.ActiveProject

        ' The ring set is activated after the scenario, since it is assigned through
        ' ActiveScenario.
        mGlobalSettings.ActiveProject.ActiveScenario = mNewScenario
        mGlobalSettings.ActiveProject.ActiveScenario.ActiveRingSet = mSelectedRingSet
    End Sub

    ''' <summary>
    ''' Reapplies every row to its hole and refreshes its delta properties, then raises
    ''' RowDataUpdated once. An empty Rows list skips straight to the event.
    ''' </summary>
    Private Sub PopulateRowsFromBindingEntries()

        If Not Rows Is Nothing OrElse Rows.Count > 0 Then
            For Each be As BindingEntry In Rows
                ModifyRingSet(be)
                be.NotifyUpdateDeltaProperties()
            Next
        End If

        OnRowDataUpdated()
    End Sub
    ''' <summary>
    ''' Turns off ListChanged while the grid edits several cells, so BindingEntryChanged does not
    ''' reconvert holes cell by cell. Nothing is suspended when there are no rows.
    ''' </summary>
    Public Sub CellsChangeStarted()
        If Me.Rows.Count > 0 Then
            Me.Rows.RaiseListChangedEvents = False
        End If
    End Sub

    ''' <summary>
    ''' Turns notification back on and reconverts every row in one pass, which covers the edits made
    ''' while it was off.
    ''' </summary>
    Public Sub CellsChangeEnded()
        If Rows.Count > 0 Then
            Rows.RaiseListChangedEvents = True
        End If
        PopulateRowsFromBindingEntries()
    End Sub

    ''' <summary>
    ''' With CopyCharges at zero, AdjustLengthThenAdjustCollar is used regardless of
    ''' ChargePositions. Otherwise each ChargePositions value picks the rule that first adjusts the
    ''' part it does not name: ToeAndLength gives AdjustCollarThenAdjustLength, and CollarAndToe
    ''' adjusts length and then the bottom charge.
    ''' </summary>
    Private Function GetChargeRuleType() As Hole.SurveyChargeRule

        If mCopyCharges = 0 Then
            Return Hole.SurveyChargeRule.AdjustLengthThenAdjustCollar
        End If

        Select Case Me.mChargePositions
            Case SurveyedHoles_ManualImportForm2.ChargePositions.ToeAndLength
                Return Hole.SurveyChargeRule.AdjustCollarThenAdjustLength
            Case SurveyedHoles_ManualImportForm2.ChargePositions.CollarAndLength
                Return Hole.SurveyChargeRule.AdjustToeThenAdjustLength
            Case SurveyedHoles_ManualImportForm2.ChargePositions.CollarAndToe
                Return Hole.SurveyChargeRule.AdjustLengthThenAdjustBottomCharge
            Case Else
                Return Hole.SurveyChargeRule.AdjustLengthThenAdjustCollar
        End Select

    End Function

    ''' <summary>
    ''' Reacts to single-row property changes while notifications are on. Events with a negative or
    ''' out-of-range index, or with no property descriptor (such as adds and resets), are ignored.
    ''' </summary>
    Private Sub BindingEntryChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)


        Dim Be As BindingEntry = Nothing
        If e.NewIndex >= 0 Then

            If e.NewIndex < Rows.Count Then
                Be = Rows(e.NewIndex)
            Else
                Return
            End If
            If Be Is Nothing Then
                Return
            End If

            If e.PropertyDescriptor Is Nothing Then
                Return
            End If
            Dim prop As String = e.PropertyDescriptor.DisplayName

            ' Matched by DisplayName. Only the eight new-value columns reconvert the hole, so
            ' edits to any other property leave it as it is.
            Select Case prop
                Case BindingEntry.NEW_TOEX_PROPERTY_IDENTIFIER, BindingEntry.NEW_TOEY_PROPERTY_IDENTIFIER, BindingEntry.NEW_TOEZ_PROPERTY_IDENTIFIER, BindingEntry.NEW_LENGTH_PROPERTY_IDENTIFIER,
                     BindingEntry.NEW_COLLARZ_PROPERTY_IDENTIFIER, BindingEntry.NEW_COLLARX_PROPERTY_IDENTIFIER, BindingEntry.NEW_COLLARY_PROPERTY_IDENTIFIER, BindingEntry.NEW_ROTATION_PROPERTY_IDENTIFIER
                    ModifyRingSet(Be)
                    OnRowDataUpdated()
                Case Else
                    Return
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Sets aside surveyed holes in the given ring set, in place. If every hole of an entity is
    ''' surveyed, the whole entity is queued for removal. Otherwise only the surveyed holes leave
    ''' the ring: a ring of 5 holes with 2 surveyed keeps 3 and maps 2. Entities with no ring or no
    ''' holes are left alone.
    ''' </summary>
    Private Sub CreateNewRingSet(ByVal InSourceSurveyRS As RingSet)


        ' Returns before the maps are recreated, so the previous maps stay in place when the ring
        ' set or its entity list is missing.
        If (InSourceSurveyRS Is Nothing OrElse InSourceSurveyRS.RingEntities Is Nothing) Then
            Return

        End If

        mUnDrilledHolesMap = New Dictionary(Of Hole, String)
        mUnDrilledRingEntities = New List(Of RingEntity)
        Dim newRingEntities As New List(Of RingEntity)

        For Each re As RingEntity In InSourceSurveyRS.RingEntities

            If re.Ring Is Nothing OrElse re.Ring.Holes.Count = 0 Then
                Continue For

            End If
            Dim tmp As New List(Of Hole)
            For Each h As Hole In re.Ring.Holes
                If Not h.IsSurveyed Then
                    Continue For
                End If
                tmp.Add(h)
            Next

            Dim count As Integer = tmp.Count

            ' Clearing tmp makes a fully surveyed ring keep its holes and move as a whole.
            If re.Ring.Holes.Count = tmp.Count Then
                newRingEntities.Add(re)
                tmp.Clear()
            End If


            For Each h As Hole In tmp
                re.Ring.Holes.Remove(h)
                mUnDrilledHolesMap.Add(h, re.Id)
            Next

        Next

        ' Removal waits until after the loop because the collection is enumerated above.
        For Each r As RingEntity In newRingEntities
            InSourceSurveyRS.RingEntities.Remove(r)
        Next
        Me.mUnDrilledRingEntities.AddRange(newRingEntities)
        OnSurveyedEntriesRemoved()

    End Sub

    ''' <summary>
    ''' Derives a scenario name not yet used in the project, using resource patterns. A name not
    ''' matching str_Surveyed4 gets the str_Surveyed2 format. Otherwise, the first run of digits
    ''' inside the str_Surveyed1 match is incremented (3 becomes 4) and written back with
    ''' str_Surveyed3. If the result is already taken, the method recurses on it.
    ''' </summary>
    Private Function GenerateNewScenarioCaption(ByVal InNewID As String, ByVal InProject As Project, Optional ByRef count As Integer = 0) As String

        ' A missing project or an empty ID returns the default caption without checking for
        ' duplicates.
        If InProject Is Nothing OrElse String.IsNullOrEmpty(InNewID) Then
            Return My.Resources.UI_Strings.str_Surveyed_Scenario
        End If

        count += 1
        ' count is shared ByRef across the recursive calls, so after 100 attempts the default
        ' caption is returned.
        If count > 100 Then
            Return My.Resources.UI_Strings.str_Surveyed_Scenario
        End If

        Dim newID As String = InNewID

        ' see if the string contains a number
        If Not Regex.IsMatch(newID, My.Resources.UI_Strings.str_Surveyed4) Then
            newID = String.Format(My.Resources.UI_Strings.str_Surveyed2, newID)
        Else
            Dim scenarioRegex As New Regex(My.Resources.UI_Strings.str_Surveyed1)
            Dim idMatch As Match = scenarioRegex.Match(newID)
            If idMatch.Success Then
                Dim numberMatch As Match = Regex.Match(idMatch.Value, "\d+")
                Dim number As Integer

                If numberMatch.Success Then
                    ' If the digits overflow Integer, TryParse leaves 0, and the number becomes 1.
                    Integer.TryParse(numberMatch.Value, number)

                    number += 1
                    newID = Regex.Replace(newID, My.Resources.UI_Strings.str_Surveyed1, String.Format(My.Resources.UI_Strings.str_Surveyed3, number.ToString))
                End If
            Else
                ' add scenario number section
                newID = String.Format(My.Resources.UI_Strings.str_Surveyed2, newID)

            End If

        End If

        ' make sure that the name does not currently exists in the project's scenario list

        Dim count2 As Integer = (From s1 As Scenario In InProject.Scenarios
                                 Where s1.ID.Equals(newID)).Count

        If count2 > 0 Then

            newID = GenerateNewScenarioCaption(newID, InProject, count)
        End If


        Return newID
    End Function

    ''' <summary>
    ''' Rebuilds the working copy from mSourceRingSet: clone it, make IDs unique, set aside surveyed
    ''' holes, map holes back to the source, fold slot holes into rings, then rebuild the rows. With
    ''' no source, the selection and rows are cleared.
    ''' </summary>
    Private Sub CreateNewRingSet()

        If mSourceRingSet Is Nothing Then
            mSelectedRingSet = Nothing
            ' PopulateRows returns early when mSelectedRingSet is Nothing, so no rebind event
            ' follows this clear.
            Rows.Clear()
        Else


            mSelectedRingSet = mSourceRingSet.Clone()
            ' The clone points at the original source scenario, not at the renamed clone.
            mSelectedRingSet.Scenario = mSourceScenario

            ' IDs are made unique before setting aside, so the stored ring Ids and the hole
            ' lookups below use the IDs produced by this pass.
            mSelectedRingSet.EnforceUniqueRingAndHoleIDs()
            ' The outline is assigned from the source rather than taken from the clone.
            mSelectedRingSet.StopeOutline = mSourceRingSet.StopeOutline

            CreateNewRingSet(mSelectedRingSet)


            ' Built after setting aside, so set-aside holes get no entry. The indexer overwrites
            ' if a hole repeats.
            mOldHoleToNewHoleMap = New Dictionary(Of Hole, Hole)
            For Each re As RingEntity In mSelectedRingSet.RingEntities
                If Not re.Ring Is Nothing Then
                    If Not re.Ring.Holes Is Nothing AndAlso re.Ring.Holes.Count > 0 Then
                        For Each h As Hole In re.Ring.Holes
                            Dim h2 As Hole = GetSurveyedHole(re, h, mSourceRingSet, False)
                            If h2 Is Nothing Then
                                Continue For
                            End If
                            mOldHoleToNewHoleMap(h) = h2

                        Next
                    End If

                    ' sloted Ring
                    If Not re.Ring.Slot Is Nothing AndAlso Not re.Ring.Slot.Holes Is Nothing AndAlso re.Ring.Slot.Holes.Count > 0 Then
                        For Each h As Hole In re.Ring.Slot.Holes
                            ' Slot holes are matched against the source ring's slot holes, with
                            ' the slot-Id prefix skipped.
                            Dim h2 As Hole = GetSurveyedHole(re, h, mSourceRingSet, True)
                            If h2 Is Nothing Then
                                Continue For
                            End If

                            mOldHoleToNewHoleMap(h) = h2

                        Next
                    End If
                End If

            Next

            ' Every entity starts Unedited. ModifyRingSet marks it once one of its holes becomes
            ' surveyed.
            For Each re As RingEntity In mSelectedRingSet.RingEntities
                re.EditState = RingEntity.EditStates.Unedited
                If Not re.Ring Is Nothing AndAlso Not re.Ring.Slot Is Nothing Then

                    For Each h As Hole In re.Ring.Slot.Holes
                        If Not h.Id.Contains(re.Ring.Slot.Id) Then
                            ' Prefixing with the slot Id keeps slot hole IDs distinct once they
                            ' share the ring's hole list. IDs that already contain it are left
                            ' unchanged.
                            h.Id = String.Format("{0}_{1}", re.Ring.Slot.Id, h.Id)
                        End If
                        re.Ring.Holes.Add(h)
                    Next
                    ' The slot holes now live in Ring.Holes, so the slot is deleted and the rows
                    ' treat them as ordinary holes.
                    re.DeleteSlot(False)
                End If

            Next

        End If

        PopulateRows()
        OnPropertyChanged(PI_SELECTED_RINGSET)

    End Sub

    ''' <summary>
    ''' Finds the source hole matching InHole: first the source entity with the same Id, then its
    ''' ring or slot holes with the same hole Id. With bFlipId, the first slot-Id-length-plus-two
    ''' characters of InHole.Id are skipped, so for a 3-character slot Id the comparison starts at
    ''' the sixth character.
    ''' </summary>
    Private Function GetSurveyedHole(ByVal InRingEntity As RingEntity, InHole As Hole, inSourceRS As RingSet, bFlipId As Boolean) As Hole

        If InHole Is Nothing OrElse InRingEntity Is Nothing OrElse
           inSourceRS Is Nothing OrElse inSourceRS.RingEntities Is Nothing OrElse inSourceRS.RingCount = 0 Then
            Return Nothing

        End If


        For Each rt As RingEntity In inSourceRS.RingEntities
            If Not String.Equals(rt.Id, InRingEntity.Id) Then
                Continue For
            End If

            ' An entity with a matching Id but no holes of the requested kind ends the search with
            ' Nothing, even if a later entity shares the Id.
            If bFlipId = False Then

                If rt.Ring.Holes Is Nothing OrElse rt.Ring.Holes.Count = 0 Then
                    Return Nothing
                End If
            End If

            If bFlipId Then
                If rt.Ring.Slot Is Nothing OrElse rt.Ring.Slot.Holes Is Nothing OrElse rt.Ring.Slot.Holes.Count = 0 Then
                    Return Nothing
                End If

            End If
            Dim hc As HoleCollection
            If bFlipId Then
                hc = rt.Ring.Slot.Holes
            Else
                hc = rt.Ring.Holes
            End If

            For Each h As Hole In hc
                Dim holeID As String
                If bFlipId Then
                    holeID = InHole.Id.Substring(InRingEntity.Ring.Slot.Id.Length + 2)
                Else
                    holeID = InHole.Id

                End If
                If String.Equals(holeID, h.Id) Then
                    Return h
                End If
            Next

        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one row per hole, in ring entity order and then hole order. ListChanged is off
    ''' meanwhile, so BindingEntryChanged does not fire for each added row.
    ''' </summary>
    Private Sub PopulateRows()

        If mSelectedRingSet Is Nothing OrElse mSelectedRingSet.RingEntities Is Nothing Then
            Return
        End If

        Me.Rows.RaiseListChangedEvents = False


        Rows.Clear()
        For Each r As RingEntity In mSelectedRingSet.RingEntities
            If Not r.Ring Is Nothing AndAlso Not r.Ring.Holes Is Nothing Then
                For Each h As Hole In r.Ring.Holes
                    Dim plane As New CoordinatePlane3(r.Ring.plane)
                    Rows.Add(New BindingEntry(h))
                Next
            End If
        Next


        Rows.RaiseListChangedEvents = True


        ' Because the list was filled silently, the grid is told to rebind.
        OnRebindRequired()


    End Sub

    ''' <summary>
    ''' Reconverts one row's hole from its entered values. RemoveSurveyedHole runs first, so when
    ''' the fields the EntryType needs are not all numbers, nothing is applied after that removal.
    ''' </summary>
    Private Sub ModifyRingSet(ByVal InBE As BindingEntry)

        If InBE Is Nothing Then
            Return
        End If

        InBE.Hole.RemoveSurveyedHole()

        ' based off of the EntryType provided, get the data needed to create a surveyed hole.

        If mEntryType = SurveyedHoles_ManualImportForm2.EntryType.Collar AndAlso
           Not Double.IsNaN(InBE.NewCollarX) AndAlso Not Double.IsNaN(InBE.NewCollarY) AndAlso Not Double.IsNaN(InBE.NewCollarZ) Then
            ' Collar mode needs all three collar values. Length is optional and only chooses the
            ' overload.
            Dim collar As New Point3(InBE.NewCollarX, InBE.NewCollarY, InBE.NewCollarZ)
            InBE.Hole.RemoveSurveyedHole()
            If Not Double.IsNaN(InBE.NewLength) Then
                InBE.Hole.ConvertToSurveyedHoleWithNewCollar(collar, InBE.NewLength, GetChargeRuleType, "")
            Else
                InBE.Hole.ConvertToSurveyedHoleWithNewCollar(collar, GetChargeRuleType, "")
            End If
        ElseIf mEntryType = SurveyedHoles_ManualImportForm2.EntryType.Toe AndAlso
           Not Double.IsNaN(InBE.NewToeX) AndAlso Not Double.IsNaN(InBE.NewToeY) AndAlso Not Double.IsNaN(InBE.NewToeZ) Then
            Dim newToe As New Point3(InBE.NewToeX, InBE.NewToeY, InBE.NewToeZ)
            InBE.Hole.ConvertToSurveyedHoleWithNewToe(newToe, GetChargeRuleType, "")

        ElseIf mEntryType = SurveyedHoles_ManualImportForm2.EntryType.Length AndAlso Not Double.IsNaN(InBE.NewLength) Then
            InBE.Hole.ConvertToSurveyedHoleWithNewLength(InBE.NewLength, GetChargeRuleType, "")

        ElseIf mEntryType = SurveyedHoles_ManualImportForm2.EntryType.CollarAndToe AndAlso
           Not Double.IsNaN(InBE.NewCollarX) AndAlso Not Double.IsNaN(InBE.NewCollarY) AndAlso Not Double.IsNaN(InBE.NewCollarZ) AndAlso
           Not Double.IsNaN(InBE.NewToeX) AndAlso Not Double.IsNaN(InBE.NewToeY) AndAlso Not Double.IsNaN(InBE.NewToeZ) Then
            Dim newCollar As New Point3(InBE.NewCollarX, InBE.NewCollarY, InBE.NewCollarZ)
            Dim newToe As New Point3(InBE.NewToeX, InBE.NewToeY, InBE.NewToeZ)
            InBE.Hole.ConvertToSurveyedHoleWithNewCollarAndToe(newCollar, newToe, GetChargeRuleType, "")

        ElseIf mEntryType = SurveyedHoles_ManualImportForm2.EntryType.CollarLengthAndRotation AndAlso Not Double.IsNaN(InBE.NewCollarX) Then
            ' Rotation mode requires collar, rotation and length to all be numbers; otherwise
            ' nothing is converted.
            If Not Double.IsNaN(InBE.NewCollarY) AndAlso Not Double.IsNaN(InBE.NewCollarZ) AndAlso
               Not Double.IsNaN(InBE.NewRotation) AndAlso Not Double.IsNaN(InBE.NewLength) Then
                Dim newCollar As New Point3(InBE.NewCollarX, InBE.NewCollarY, InBE.NewCollarZ)
                ' create new surveyed hole.
                Dim newLength As Double = If(Double.IsNaN(InBE.NewLength), 0, InBE.NewLength)
                Dim newRot As Double = InBE.NewRotation
                Dim newRot1 As Double
                ' Rotation (radians) is shifted by a quarter turn and wrapped: inputs in [0, 3π/2)
                ' gain π/2 and all others lose 3π/2, e.g. 1.0 gives 2.5708 and 5.0 gives 0.2876. A
                ' NaN from that becomes 0.
                If newRot >= 0 AndAlso newRot < 4.71238898038469 Then
                    newRot1 = newRot + 1.5707963267948966
                Else
                    newRot1 = newRot - 4.71238898038469
                End If

                Dim newRot3 As Double = If(Double.IsNaN(newRot1), 0, newRot1)
                InBE.Hole.ConvertToSurveyedHoleWithNewCollarLengthAndRotation(newCollar, newLength, newRot3, GetChargeRuleType, "")

            End If

        End If

        ' Marks the owning entity, found by Ring reference. Holes in set-aside entities find none
        ' and are not marked. A mark is not cleared here when a later edit leaves the hole
        ' unsurveyed.
        If InBE.Hole.IsSurveyed Then
            ' find common ring in selectedRingset
            Dim Re As RingEntity = (From r As RingEntity In mSelectedRingSet.RingEntities
                                    Where r.Ring Is InBE.Hole.Ring).ElementAtOrDefault(0)
            If Re Is Nothing Then
                Return
            End If
            Re.EditState = RingEntity.EditStates.SurveyedHolesImported
        End If

    End Sub
End Class
