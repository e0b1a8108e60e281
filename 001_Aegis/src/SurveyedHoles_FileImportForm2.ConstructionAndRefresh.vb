' Drives the surveyed-hole import form. The constructors take the project, the planned scenario
' and the stope ring set from the ring set passed in, or from the active ones, and then fill the
' scenario, stope, unit and coordinate-transformation combo boxes. RefreshData rebuilds the
' ring-match list from the surveyed and planned ring sets and binds it to the ring grid.
' RefreshSurveyedHolesMatch keeps one cached hole-match list per ring match and binds the hole
' grid to it. Each combo refresh detaches its change handler while it fills the list, so that
' selecting defaults does not run selection logic, and changes to a hole list recolour the grids.
Imports calmeZo.IO
Imports IREDES
Imports IREDES.Core.Ring
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm
    Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification

#Region "Fields"

    ''' <summary>
    ''' Selected scenario for planned rings
    ''' </summary>
    Private selectedScenario As Scenario

    ''' <summary>
    ''' Parent project
    ''' </summary>
    Private parentProject As Project

    ''' <summary>
    ''' Selected ring set with actual rings which could be compared with planned ring set
    ''' </summary>
    Private surveyedRingSet As RingSet

    ''' <summary>
    ''' Scenario whose ring sets are offered as stopes
    ''' </summary>
    Private stopeScenario As Scenario

    ''' <summary>
    ''' Cached ring set with planned rings for comparison
    ''' </summary>
    Private plannedRingSet As RingSet

    ''' <summary>
    ''' Selected stope ring set
    ''' </summary>
    Private selectedStope As RingSet

    ''' <summary>
    ''' Binding list with holes matched ring entities
    ''' </summary>
    Private holeMatchObjects As StromaBindingList(Of Object)

    ''' <summary>
    ''' Binding list with ring match entities
    ''' </summary>
    Private ringMatches As StromaBindingList(Of SureveyedHoles.RingMatch)

    ''' <summary>
    ''' Contains Binding list with hole match entities foreach ring match entity
    ''' </summary>
    Private holeMatches As Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of SureveyedHoles.HoleMatch))

    ''' <summary>
    ''' Contains Binding list with holes ( match entities ) foreach ring match entity
    ''' </summary>
    Private holeMatchLists As Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of Object))

#End Region

    ''' <summary>The surveyed-hole file import, for the active scenario's active ring set.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        ' Passes Nothing as the ring set, so the constructor below falls back to the active
        ' scenario and that scenario's active ring set.
        Me.New(globalSettings, Nothing)
    End Sub

    ''' <summary>
    ''' The surveyed-hole file import for a ring set (Nothing = the active one): its scenario and
    ''' the ring set are the planned side the surveyed rings are matched to.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' Example: with no ring set and an active scenario S whose active ring set is R,
        ' selectedScenario and stopeScenario become S and selectedStope becomes R. A Nothing
        ' globalSettings leaves all four fields Nothing, and the scenario and stope combos then
        ' offer only the None item.
        parentProject = globalSettings?.ActiveProject
        selectedScenario = If(ringSet?.Scenario, parentProject?.ActiveScenario)
        stopeScenario = selectedScenario
        selectedStope = If(ringSet, selectedScenario?.ActiveRingSet)
        HoleLayoutControl1.ControlGlobalSettings = globalSettings
        AddHandler PropertyChanged, AddressOf OnFormPropertyChanged
        ' These refreshes read the fields set above, so they must run after them.
        RefreshScenarios()
        RefreshStopes()
        RefreshUnits()
        RefreshTransformations()
    End Sub

    Private Sub RefreshScenarios()
        ' Detached while items are replaced and a selection is set, then reattached at the end of
        ' the method.
        RemoveHandler ComboBoxExScenario.SelectedValueChanged, AddressOf ComboBoxExScenario_SelectedIndexChanged
        ComboBoxExScenario.Items.Clear()
        ComboBoxExScenario.Items.Clear()
        ComboBoxExScenario.SelectedItem = Nothing
        ComboBoxExScenario.DisplayMember = "Text"
        ' The None item carries a Nothing Tag, which is how the handler can tell that no scenario
        ' was chosen.
        Dim noneItem = New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_None1)
        noneItem.Tag = Nothing
        ComboBoxExScenario.Items.Add(noneItem)
        If Me.parentProject IsNot Nothing Then
            For Each scn In Me.parentProject.Scenarios
                Dim item = New DevComponents.Editors.ComboItem(scn.ID)
                item.Tag = scn
                ComboBoxExScenario.Items.Add(item)
                ' Scenarios are matched by ID, so a different Scenario instance with the same ID
                ' is still selected.
                If (Me.selectedScenario IsNot Nothing AndAlso Me.selectedScenario.ID = scn.ID) Then
                    ComboBoxExScenario.SelectedItem = item
                End If
            Next
        End If
        ' If still no scenario is selected choose none item
        If (Me.selectedScenario Is Nothing) Then
            ComboBoxExScenario.SelectedItem = noneItem
        End If
        AddHandler ComboBoxExScenario.SelectedValueChanged, AddressOf ComboBoxExScenario_SelectedIndexChanged
    End Sub

    Private Sub RefreshStopes()
        RemoveHandler ComboBoxExStope.SelectedValueChanged, AddressOf ComboBoxExStope_SelectedIndexChanged
        ComboBoxExStope.Items.Clear()
        ComboBoxExStope.DisplayMember = "Text"
        Dim noneItem = New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_None1)
        noneItem.Tag = Nothing
        ComboBoxExStope.Items.Add(noneItem)
        ' With no stope scenario, or no ring sets in it, the combo holds only the None item.
        If Me.stopeScenario IsNot Nothing Then
            If (Me.stopeScenario.RingSets IsNot Nothing) Then
                For Each rset As RingSet In Me.stopeScenario.RingSets
                    Dim item = New DevComponents.Editors.ComboItem(rset.ID)
                    item.Tag = rset
                    ComboBoxExStope.Items.Add(item)
                    ' Stopes are matched by reference, unlike scenarios, so only the very same
                    ' RingSet instance is selected.
                    If (Me.selectedStope IsNot Nothing AndAlso Me.selectedStope Is rset) Then
                        ComboBoxExStope.SelectedItem = item
                    End If
                Next
            End If
        End If
        If (Me.selectedStope Is Nothing) Then
            ComboBoxExStope.SelectedItem = noneItem
        End If
        AddHandler ComboBoxExStope.SelectedValueChanged, AddressOf ComboBoxExStope_SelectedIndexChanged
    End Sub

    Private Sub RefreshUnits()
        ' Items are appended without clearing, so this method suits a single call, as in the
        ' constructor.
        RemoveHandler UnitsComboBox.SelectedIndexChanged, AddressOf Me.OnUnitsComboBoxSelectedIndexChanged
        ' Tags 0, 1 and 2 identify project, metric and imperial units for the handler. Index 0 is
        ' selected while the handler is detached, so the project default does not fire it.
        UnitsComboBox.Items.Add(New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_Project) With {.Tag = 0})
        UnitsComboBox.Items.Add(New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_Metric2) With {.Tag = 1})
        UnitsComboBox.Items.Add(New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_Imperial2) With {.Tag = 2})
        UnitsComboBox.SelectedIndex = 0
        AddHandler UnitsComboBox.SelectedIndexChanged, AddressOf Me.OnUnitsComboBoxSelectedIndexChanged
    End Sub

    Private Sub RefreshTransformations()
        RemoveHandler ComboBox_CoordType.SelectedIndexChanged, AddressOf ComboBox_CoordType_SelectedValueChanged
        ' Adds the Transformation values 0 through 12 as items, so each item's index equals its
        ' enum value, and SelectedIndex 1 below selects the value 1.
        For i = 0 To 12
            Dim it = CType(i, Transformation)
            ComboBox_CoordType.Items.Add(it)
        Next
        ComboBox_CoordType.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox_CoordType.PopupCloseButtonVisible = False
        ComboBox_CoordType.SelectedIndex = 1
        AddHandler ComboBox_CoordType.SelectedIndexChanged, AddressOf ComboBox_CoordType_SelectedValueChanged
    End Sub

    Private Sub RefreshData()
        ' Does nothing unless both ring sets and their RingEntities exist, in which case the
        ' existing lists and grids are left as they were.
        If (Me.surveyedRingSet IsNot Nothing) AndAlso Me.surveyedRingSet.RingEntities IsNot Nothing Then
            If (Me.plannedRingSet IsNot Nothing) AndAlso Me.plannedRingSet.RingEntities IsNot Nothing Then
                If Me.holeMatchLists IsNot Nothing Then
                    Me.holeMatchLists.Clear()
                End If
                If Me.holeMatches IsNot Nothing Then
                    Me.holeMatches.Clear()
                End If
                If Me.holeMatchObjects IsNot Nothing Then
                    Me.holeMatchObjects.Clear()
                End If
                If Me.ringMatches IsNot Nothing Then
                    Me.ringMatches.Clear()
                End If

                ' The hole grid is unbound first, because its current list belongs to a ring match
                ' that is about to be discarded.
                If Me.StromaSuperGrid_Holes IsNot Nothing Then
                    Me.StromaSuperGrid_Holes.DataSource = Nothing
                End If

                ' Every surveyed and every planned ring gets its own one-sided RingMatch, surveyed
                ' ones first. Example: 3 surveyed and 4 planned rings give 7 entries. The surveyed
                ' side wraps the ring's Clone result in a new RingEntity, while the planned side
                ' keeps the planned entity itself.
                For Each re In Me.surveyedRingSet.RingEntities
                    Dim rmatch = New SureveyedHoles.RingMatch(New RingEntity(re.Ring.Clone()), Nothing)
                    ' Requires ringMatches to exist already, because this method never creates it.
                    Me.ringMatches.Add(rmatch)
                Next
                For Each re In Me.plannedRingSet.RingEntities
                    Dim rmatch = New SureveyedHoles.RingMatch(Nothing, re)
                    Me.ringMatches.Add(rmatch)
                Next
                ' Rebinding the ring grid makes it show the rebuilt list.
                RefreshBinding()
            End If
        End If
    End Sub

    Private Sub RefreshSurveyedHolesMatch(ByVal ringMatch As SureveyedHoles.RingMatch)
        ' With no ring match, neither the hole list nor the hole grid changes.
        If ringMatch Is Nothing Then
            Return
        End If

        ' A ring match seen for the first time gets a new list with its two change handlers
        ' attached. A ring match seen again has its list cleared and reused, so its handlers stay
        ' attached exactly once.
        If Not Me.holeMatches.ContainsKey(ringMatch) Then
            Me.holeMatches.Add(ringMatch, New StromaBindingList(Of SureveyedHoles.HoleMatch))
            ' Subscribes through the BindingList(Of HoleMatch) view of the list, so additions,
            ' removals and Clear all trigger recolouring.
            AddHandler CType(Me.holeMatches(ringMatch), ComponentModel.BindingList(Of SureveyedHoles.HoleMatch)).ListChanged, AddressOf ChildHoleListChanged
            AddHandler Me.holeMatches(ringMatch).ItemChanged, AddressOf ChildHoleChanged
        Else
            Me.holeMatches(ringMatch).Clear()
        End If

        If ringMatch.SurveyedRing IsNot Nothing Then
            ' Each surveyed hole becomes a match with no planned hole. Example: a surveyed ring
            ' with 5 holes and no planned ring yields 5 entries.
            For Each ph In ringMatch.SurveyedRing.Ring.Holes
                Dim hMatch As SureveyedHoles.HoleMatch = New SureveyedHoles.HoleMatch(ph, Nothing)
                Me.holeMatches(ringMatch).Add(hMatch)
            Next
        End If

        If ringMatch.PlannedRing IsNot Nothing Then
            For Each ph In ringMatch.PlannedRing.Ring.Holes
                Dim hMatch As SureveyedHoles.HoleMatch = New SureveyedHoles.HoleMatch(Nothing, ph)
                Me.holeMatches(ringMatch).Add(hMatch)
            Next

            ' Slot holes are added after the ring holes and tagged with PlannedSlot, which
            ' separates them from ordinary planned holes. Example: 10 ring holes plus 2 slot holes
            ' give 12 entries.
            If ringMatch.PlannedRing.Ring.Slot IsNot Nothing AndAlso ringMatch.PlannedRing.Ring.Slot.Holes IsNot Nothing Then
                For Each ph In ringMatch.PlannedRing.Ring.Slot.Holes
                    Dim hMatch As SureveyedHoles.HoleMatch = New SureveyedHoles.HoleMatch(Nothing, ph)
                    hMatch.PlannedSlot = ringMatch.PlannedRing.Ring.Slot
                    Me.holeMatches(ringMatch).Add(hMatch)
                Next
            End If
        End If

        Me.RefreshHolesBinding(ringMatch)
    End Sub

    ''' <summary>The ring grid shows the ring matches.</summary>
    Private Sub RefreshBinding()
        Me.StromaSuperGrid_Rings.PrimaryGrid.DataSource = Me.ringMatches
    End Sub

    ''' <summary>The hole grid shows the hole matches of the ring match given.</summary>
    Private Sub RefreshHolesBinding(ByVal ringMatch As SureveyedHoles.RingMatch)
        ' A ring match without a built list leaves the hole grid on its previous data source.
        If ringMatch Is Nothing OrElse Not Me.holeMatches.ContainsKey(ringMatch) Then Return
        Me.StromaSuperGrid_Holes.PrimaryGrid.DataSource = Me.holeMatches(ringMatch)
    End Sub

    ''' <summary>A hole match added, removed or changed: the grids are coloured again by the error thresholds.</summary>
    Private Sub ChildHoleListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
        applyBackgroundColors()
    End Sub

    ''' <summary>
    ''' Fires for a property change on a single hole match, whereas ListChanged covers the list's
    ''' structure, so both paths recolour the grids.
    ''' </summary>
    Private Sub ChildHoleChanged(sender As Object, e As PropertyNotificationEventArgs)
        applyBackgroundColors()
    End Sub

End Class
