' Event handlers and helpers for the surveyed-holes import form. The option controls write
' straight into form properties. Browse reads survey files and matches the rings read to the
' planned ring set; OK places the generated surveyed ring set in a cloned scenario. The ring grid
' shows _validRings. The hole grid shows the hole-match list that _validRings_Map keeps for the
' selected ring match. Each ring match added to _validRings gets its hole list from
' Grid_Rings_AddResult, and ValidRing_OnRemovedItem drops it again. After each edit the
' UpdateButtons helpers and StromaSuperGrid_Holes_Validate refresh read-only state, colours and
' the footer, and the CAD viewport is redrawn from the selected rows.
Imports System.ComponentModel
Imports IREDES.Aegis.SymbologyScreen.Preferences
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.StromaSuperGrid.Columns
Imports UUBase
Imports UUBase.Common.BindingList
Imports calmeZo.IO
Imports Stroma.Common
Imports Stroma.Grid
Imports CalteNor
Imports CoordinateSystem

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm, INotifyPropertyChangedNotification

    ''' <summary>
    ''' Its drill's pivot point height is the value the reset button restores.
    ''' </summary>
    Private CurrentRingSet As RingSet
    ''' <summary>
    ''' When ImportSurveyOutOfScope is set, splitting a ring takes the surveyed side from a clone of
    ''' this set's ring with the same name.
    ''' </summary>
    Private SecondaryRingSet As RingSet
    Private ImportSurveyOutOfScope As Boolean
    ''' <summary>
    ''' Set to True after every cell edit in either grid.
    ''' </summary>
    Private ImportPlannedOutOfScope As Boolean
    ''' <summary>
    ''' Ring matches bound to the ring grid; each item added here gets a hole-match list in
    ''' _validRings_Map.
    ''' </summary>
    Private _validRings As StromaBindingList(Of SureveyedHoles.RingMatch)
    ''' <summary>
    ''' One hole-match list per ring match, created in Grid_Rings_AddResult and removed in
    ''' ValidRing_OnRemovedItem. The hole grid binds to these lists directly, so grid edits change
    ''' the stored list.
    ''' </summary>
    Private _validRings_Map As Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of SureveyedHoles.HoleMatch))
    ''' <summary>
    ''' Set only when exactly one ring row is selected; it keys _validRings_Map when a hole is
    ''' split.
    ''' </summary>
    Private _selectedRingMatch As SureveyedHoles.RingMatch
    Private _ringResource As Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of Object))
    Private _reHeightEventHandle As Double

#Disable Warning IDE1006 ' Naming Styles

#Region "Events"


    ''' <summary>
    ''' Index 0 follows the project's Metric flag, 1 forces True and 2 forces False; any other index
    ''' leaves DisplayBaseUnits unchanged.
    ''' </summary>
    Private Sub OnUnitsComboBoxSelectedIndexChanged(sender As Object, e As EventArgs) Handles UnitsComboBox.SelectedIndexChanged
        Select Case UnitsComboBox.SelectedIndex
            Case 0
                Me.DisplayBaseUnits = _global.ActiveProject.Metric
            Case 1
                Me.DisplayBaseUnits = True
            Case 2
                Me.DisplayBaseUnits = False
        End Select
    End Sub

    ''' <summary>
    ''' While the button is checked, the coordinate-type combo is disabled, so the transformation
    ''' type is locked.
    ''' </summary>
    Private Sub Btn_LockCoordinateType_Click(sender As Object, e As EventArgs) Handles Btn_LockCoordinateType.Click
        Btn_LockCoordinateType.Checked = Not Btn_LockCoordinateType.Checked
        ComboBox_CoordType.Enabled = Not Btn_LockCoordinateType.Checked
    End Sub

    Private Sub ComboBox_CoordType_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox_CoordType.SelectedValueChanged
        Me.TransformationType = CType(ComboBox_CoordType.SelectedItem, IREDES.Core.Ring.Transformation)
    End Sub

    ''' <summary>
    ''' Unchecking also raises this event; only the newly checked button sets the origin.
    ''' </summary>
    Private Sub Rdo_ReferenceLine_CheckedChanged(sender As Object, e As EventArgs) Handles Rdo_ReferenceLine.CheckedChanged
        If Rdo_ReferenceLine.Checked Then
            Me.TransformationOrigin = OriginType.ReferenceLine
        End If
    End Sub

    Private Sub Rdo_DrillPivotHeight_CheckedChanged(sender As Object, e As EventArgs)
        If Rdo_DrillPivotHeight.Checked Then
            Me.TransformationOrigin = OriginType.DrillHeight
        End If
    End Sub

    ''' <summary>
    ''' Any edit shows the reset button; the reset handler hides it again.
    ''' </summary>
    Private Sub TxtBx_DrillHeight_RoundedValueChanged(sender As Object, e As EventArgs) Handles TxtBx_DrillHeight.RoundedValueChanged
        Me.DrillHeight = TxtBx_DrillHeight.Value
        BtnResetDrillPivotHeight.Visible = True
    End Sub

    Private Sub ComboBoxExScenario_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim newScenario As Scenario
        ' Expects a selected item whose Tag holds the Scenario.
        Dim comboItem As DevComponents.Editors.ComboItem = ComboBoxExScenario.SelectedItem
        newScenario = comboItem.Tag

        Me.SourceScenario = newScenario
    End Sub
    Private Sub ComboBoxExStope_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim newRingSet As RingSet
        ' The combo item's Tag holds the RingSet to use as source.
        Dim comboItem As DevComponents.Editors.ComboItem = ComboBoxExStope.SelectedItem
        newRingSet = comboItem.Tag

        Me.SourceRingSet = newRingSet

    End Sub

    Private Sub BtnResetDrillPivotHeight_Click(sender As Object, e As EventArgs) Handles BtnResetDrillPivotHeight.Click
        ' Restores the pivot height of the current ring set's drill.
        Me.DrillHeight = Me.CurrentRingSet.Drill.PivotPointHeight
        TxtBx_DrillHeight.Value = _reHeightEventHandle

        BtnResetDrillPivotHeight.Visible = False
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        ' The three extensions fill the filter pattern. For example, ".a", ".b", ".c" give ".a,
        ' .b, .c|*.a;*.b;*.c". A cancelled dialog returns Nothing and nothing is loaded.
        Dim extensions = {ProjectConstants.Aegis_SurveyHolesFileEntenstion, ProjectConstants.Iredes_SurveyHolesFileEntenstion, ProjectConstants.Csv_SurveyHolesFileEntenstion}
        Dim files = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Surveyed_Holes_File, String.Format("{0}, {1}, {2}|*{0};*{1};*{2}", extensions), True)
        If files IsNot Nothing Then LoadFiles(files)
    End Sub

    ''' <summary>
    ''' Reads the surveyed-hole files with the reader their extension calls for (the first rule that
    ''' fits reads them all); a file the reader refuses is left out with the program's message. The
    ''' rings read are matched to the planned ring set.
    ''' </summary>
    Private Sub LoadFiles(files As String())
        ' The checks run in a fixed order. A selection of one IREDES and one Aegis file is read
        ' entirely by the XML reader.
        If files.Any(Function(f) f.EndsWith(ProjectConstants.Aegis_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)) Then
            _RingReaders = New UU_IO.SurveyedHolesXMLReader2()
        ElseIf files.Any(Function(f) f.EndsWith(ProjectConstants.Iredes_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)) Then
            _RingReaders = New UU_IO.SurveyedHolesIREDESReader()
        ElseIf files.Any(Function(f) f.EndsWith(ProjectConstants.Csv_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)) Then
            _RingReaders = New UU_IO.SurveyedHoleCSVPoint()
        End If
        ' If no extension matches, a reader left from an earlier load is reused; if there is none,
        ' loading stops here.
        If _RingReaders Is Nothing Then Return
        For Each filename In files
            Try
                _RingReaders.Load(filename)
            Catch ex As Exception When TypeOf ex Is UU_IO.AbstractRingReader.RingReaderException OrElse TypeOf ex Is System.Xml.XmlException
                ' Dropping the failed file's details keeps it out of Filenames below.
                _RingReaders.FileDetails.RemoveAll(Function(fD) fD.Filename = filename)
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading, filename, ex.Message), My.Resources.UI_Strings.str_Surveyed_Hole_Import_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next
        Filenames = _RingReaders.FileDetails.Select(Function(fD) fD.Filename).ToList()
        ' The planned rings are the chosen source ring set, or selectedStope when none is chosen.
        _PlannedRings = If(SourceRingSet, selectedStope)
        RunExtraAssignmentsGenerateData()
    End Sub

    ''' <summary>
    ''' The surveyed ring set is built from the matches and takes the planned ring set's place in a
    ''' copy of its scenario, named for the survey, that joins the project (as the manual import does).
    ''' </summary>
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Nothing happens until files have been loaded and matched.
        If _PlannedRings Is Nothing OrElse _RingMatches Is Nothing Then Return
        ' These four fields are assigned before GenerateRingSet runs, which produces
        ' RingSetWithData_generated used below.
        RingSetWithData_Original = _PlannedRings
        RingSetWithNoData_Original = _PlannedRings
        RingBindingList_generated = _RingMatches
        HoleBindingList_generated = _RingMatchStates
        GenerateRingSet()
        Dim scenario = _PlannedRings.Scenario.Clone()
        scenario.ID = ExportSurveyPlantoTestNameBuildMaker(scenario.ID, parentProject, 0)
        ' The clone's ring set is found by ID, not by reference. First throws if the clone holds
        ' no ring set with the planned ID.
        scenario.RingSets.Remove(scenario.RingSets.First(Function(r) r.ID = _PlannedRings.ID))
        scenario.RingSets.Add(RingSetWithData_generated)
        parentProject.Scenarios.Add(scenario)
        Close()
    End Sub

    Private Sub cbo_copy_charges_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_copy_charges.SelectedIndexChanged
        CopyCharges = cbo_copy_charges.SelectedEnumValue
    End Sub

    ''' <summary>
    ''' Clicking the CAD view redraws the selected hole pairs.
    ''' </summary>
    Private Sub CadView_Click(sender As Object, e As EventArgs) Handles CadView.Click
        DisplaySelectedHolePairsInCAD()
    End Sub

    Private Sub CadViewport_Load(sender As Object, e As EventArgs) Handles CadViewport.Load
        ' Fits the zoom once the viewport has loaded.
        CadViewport.ZoomFit()
    End Sub


#End Region


#Region "Stroma Grids"

#Region "Hole Stroma Grid"

    Private Sub Grid_Holes_DataMemberChanged(sender As Object, args As DevComponents.DotNetBar.SuperGrid.GridCellValueChangedEventArgs)
        Dim aRowMatch As SureveyedHoles.HoleMatch
        If args.GridCell Is Nothing OrElse args.GridCell.GridRow Is Nothing Then Return

        'Is this Hole and Ring Identified?
        aRowMatch = DirectCast(args.GridCell.GridRow.DataItem, SureveyedHoles.HoleMatch)
        ' Edits are ignored while no ring match is selected.
        If _selectedRingMatch Is Nothing OrElse aRowMatch Is Nothing Then Return

        Dim propertyName = If(args.GridCell IsNot Nothing AndAlso args.GridCell.GridColumn IsNot Nothing, args.GridCell.GridColumn.DataPropertyName, Nothing)

        ' Only a change of pairing or inclusion refreshes the ring buttons and ring colours; every
        ' edit refreshes the hole buttons and footer.
        If String.Equals(propertyName, NameOf(SureveyedHoles.HoleMatch.PlannedHole)) OrElse String.Equals(propertyName, NameOf(SureveyedHoles.HoleMatch.SurveyedHole)) OrElse String.Equals(propertyName, NameOf(SureveyedHoles.HoleMatch.IncludeHole)) Then
            Grid_Rings_UpdateButtons()
        End If

        Grid_Holes_UpdateButtons()

        StromaSuperGrid_Holes_Validate()
        ImportPlannedOutOfScope = True
    End Sub

    Private Sub Grid_Holes_AfterSelect(sender As Object, args As DevComponents.DotNetBar.SuperGrid.GridEventArgs)
        Dim vRows As IEnumerable
        vRows = args.GridPanel.SelectedRows
        ' The CAD view is rebuilt from scratch on each selection change.
        CadViewport.CADPaths.Clear()
        ' With no hole selected, the view falls back to drawing the rings selected in the ring
        ' grid.
        If args.GridPanel.SelectedRowCount = 0 Then
            HoleLayoutControl1.SelectedHole = Nothing
            Grid_Rings_SelectRows(StromaSuperGrid_Rings.PrimaryGrid.SelectedRows)
        Else
            For Each currentObj As Object In vRows
                Dim currentRow = TryCast(currentObj, DevComponents.DotNetBar.SuperGrid.GridRow)
                Dim currentHoleMatch As SureveyedHoles.HoleMatch
                If currentRow IsNot Nothing Then
                    currentHoleMatch = DirectCast(currentRow.DataItem, SureveyedHoles.HoleMatch)
                Else
                    ' A selected item that is not a GridRow ends the loop, so later rows are not
                    ' drawn.
                    Exit For
                End If

                'Update CAD
                If currentHoleMatch IsNot Nothing Then
                    If currentHoleMatch.SurveyedHole IsNot Nothing Then
                        CadViewport.CADPaths.AddRange(DrawHole(currentHoleMatch.SurveyedHole))
                    End If
                    If currentHoleMatch.PlannedHole IsNot Nothing Then
                        CadViewport.CADPaths.AddRange(DrawHole(currentHoleMatch.PlannedHole))
                    End If

                    ' The hole is selected in the ring layout only when exactly one row is
                    ' selected.
                    If args.GridPanel.SelectedRowCount = 1 AndAlso currentObj Is args.GridPanel.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0) Then
                        SelectResultingHole(currentHoleMatch)
                    End If
                End If
            Next
        End If

        CadViewport.Invalidate()
    End Sub


#End Region

#Region "Ring Stroma Grid"

    ''' <summary>
    ''' Splits a paired hole row. The planned hole moves into a new planned-only match inserted at
    ''' the same index, and the original keeps only its surveyed hole. For example, row 3 pairing S7
    ''' with P7 becomes row 3 (none, P7) and row 4 (S7, none).
    ''' </summary>
    Private Sub Grid_Rings_CellButtonPressed(sender As Object, args_ As ColumnButton.ColumnButtonPressedEventArgs)
        Dim aHoleMatch As SureveyedHoles.HoleMatch
        Dim existingIndex As Integer
        Dim newHoleMatch As SureveyedHoles.HoleMatch

        aHoleMatch = DirectCast(args_.ButtonCell.GridRow.DataItem, SureveyedHoles.HoleMatch)
        ' Only rows pairing both sides can be split, and only under a selected ring that has a
        ' hole list.
        If aHoleMatch Is Nothing OrElse aHoleMatch.SurveyedHole Is Nothing OrElse aHoleMatch.PlannedHole Is Nothing Or Not _validRings_Map.ContainsKey(_selectedRingMatch) Then
            Exit Sub
        End If

        existingIndex = _validRings_Map(_selectedRingMatch).IndexOf(aHoleMatch)
        newHoleMatch = New SureveyedHoles.HoleMatch(Nothing, aHoleMatch.PlannedHole)
        aHoleMatch.PlannedHole = Nothing
        _validRings_Map(_selectedRingMatch).Insert(existingIndex, newHoleMatch)
        Grid_Rings_UpdateButtons()
        ' Rebinding the list refreshes the hole grid after the insert.
        StromaSuperGrid_Holes.PrimaryGrid.DataSource = _validRings_Map(_selectedRingMatch)
    End Sub

    Private Sub BtnImportSurveyAll_Click(sender As Object, e As EventArgs)
        StromaSuperGrid_Holes_Validate()
        Grid_Holes_UpdateButtons()
    End Sub

    ''' <summary>
    ''' Splits a paired ring row. A new surveyed-only match is inserted at the row's index, and the
    ''' original keeps only its planned ring.
    ''' </summary>
    Private Sub BtnImportSurveyAdd_Click(sender As Object, args_ As ColumnButton.ColumnButtonPressedEventArgs)
        Dim match As SureveyedHoles.RingMatch = DirectCast(args_.ButtonCell.GridRow.DataItem, SureveyedHoles.RingMatch)
        If match Is Nothing OrElse match.SurveyedRing Is Nothing OrElse match.PlannedRing Is Nothing Then
            Exit Sub
        End If

        Dim existingIndex = _validRings.IndexOf(match)

        Dim newRing As SureveyedHoles.RingMatch = Nothing
        ' In out-of-scope mode, the surveyed side is a clone of the single secondary ring whose
        ' name matches. Zero or several matching names abort the split without any change.
        If ImportSurveyOutOfScope AndAlso SecondaryRingSet IsNot Nothing AndAlso SecondaryRingSet.RingEntities.Count > 0 Then
            Dim candidates As IEnumerable(Of RingEntity) = SecondaryRingSet.RingEntities.Where(Function(entity) entity.Ring.Name = match.SurveyedRing.Ring.Name)
            If candidates.Count() <> 1 Then
                Exit Sub
            End If
            newRing = New SureveyedHoles.RingMatch(New RingEntity(candidates.First().Ring.Clone()), Nothing)
        Else
            newRing = New SureveyedHoles.RingMatch(match.SurveyedRing, Nothing)
        End If

        ' The insert raises ItemAdded, so Grid_Rings_ListChanged builds the new match's hole list
        ' before the original loses its surveyed ring.
        _validRings.Insert(existingIndex, newRing)
        'Remove Existing Survey from the First deal.
        match.SurveyedRing = Nothing

        Grid_Rings_UpdateButtons()

    End Sub

    ''' <summary>
    ''' Handles cell edits in the ring grid; an include toggle here applies to the whole ring.
    ''' </summary>
    Private Sub Grid_Rings_CellValueChanged(sender As Object, args As DevComponents.DotNetBar.SuperGrid.GridCellValueChangedEventArgs)
        Dim aRingMatch As SureveyedHoles.RingMatch

        If args.GridCell Is Nothing OrElse args.GridCell.GridRow Is Nothing Then Return

        aRingMatch = DirectCast(args.GridCell.GridRow.DataItem, SureveyedHoles.RingMatch)
        If aRingMatch Is Nothing Then Return

        If String.Equals(If(args.GridCell.GridColumn IsNot Nothing, args.GridCell.GridColumn.DataPropertyName, Nothing), NameOf(SureveyedHoles.HoleMatch.IncludeHole)) Then
            ' Every hole match of the ring takes the new include value.
            For Each holeMatch In _validRings_Map(aRingMatch)
                holeMatch.IncludeHole = CBool(args.NewValue)
            Next
            Grid_Holes_UpdateResults(aRingMatch)
            ' Including a ring selects it in the layout; excluding clears the layout's ring
            ' selection.
            If CBool(args.NewValue) Then
                Grid_Rings_UpdateButtons()
                SelectResultingRing(DirectCast(args.GridCell.GridRow.DataItem, SureveyedHoles.RingMatch))
            Else
                'Clear selection
                HoleLayoutControl1.RingSet.SelectedRing = Nothing
                HoleLayoutControl1.SelectedRing = HoleLayoutControl1.RingSet.SelectedRing

                Grid_Rings_UpdateButtons()
            End If
        End If

        Grid_Holes_UpdateButtons()

        StromaSuperGrid_Holes_Validate()
        ImportPlannedOutOfScope = True
    End Sub

    ''' <summary>
    ''' After the ring grid binds, hole buttons and hole validation are refreshed.
    ''' </summary>
    Private Sub Grid_Rings_DataBindingComplete(sender As Object, args As DevComponents.DotNetBar.SuperGrid.GridDataBindingCompleteEventArgs)
        Grid_Holes_UpdateButtons()
        StromaSuperGrid_Holes_Validate()
    End Sub

    Private Sub Grid_Rings_AfterSelect(sender As Object, args As DevComponents.DotNetBar.SuperGrid.GridEventArgs)
        ' Clearing the selection is ignored, so the hole grid keeps showing the last ring.
        If args.GridPanel.SelectedRowCount = 0 Then Return

        Dim vRows As IEnumerable
        vRows = args.GridPanel.SelectedRows
        ' Every selected ring is drawn, but only a single selection changes _selectedRingMatch and
        ' the hole grid. With two rows selected, the hole grid keeps the earlier ring.
        Grid_Rings_SelectRows(vRows)

        If args.GridPanel.SelectedRowCount = 1 Then
            If args.GridPanel.SelectedRowCount > 0 Then
                _selectedRingMatch = DirectCast(args.GridPanel.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0), DevComponents.DotNetBar.SuperGrid.GridRow).DataItem

                SelectResultingRing(_selectedRingMatch)
                Grid_Holes_UpdateResults(_selectedRingMatch)
            End If
        End If

        CadViewport.Invalidate()
    End Sub


#End Region

    ''' <summary>
    ''' Reacts only to additions; removals arrive through ValidRing_OnRemovedItem, which receives
    ''' the removed item.
    ''' </summary>
    Private Sub Grid_Rings_ListChanged(sender As Object, args As ListChangedEventArgs)

        Dim aMatch As SureveyedHoles.RingMatch
        Select Case args.ListChangedType
            Case System.ComponentModel.ListChangedType.ItemAdded
                ' NewIndex points at the inserted match in _validRings.
                aMatch = _validRings(args.NewIndex)
                Grid_Rings_AddResult(aMatch)
            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Releases everything kept for a ring match that left _validRings.
    ''' </summary>
    Private Sub ValidRing_OnRemovedItem(ByVal sender As Object, e As StromaBindingListDeletedItemEventArgs)
        Dim aMatch As SureveyedHoles.RingMatch
        aMatch = DirectCast(e.Item, SureveyedHoles.RingMatch)

        If aMatch Is Nothing Then Return

        'Clean Up Match
        If _ringResource.ContainsKey(aMatch) Then
            _ringResource.Remove(aMatch)
        End If

        If _validRings_Map.ContainsKey(aMatch) Then
            ' Detaches the handler added in Grid_Rings_AddResult before the list is dropped.
            RemoveHandler DirectCast(_validRings_Map(aMatch), BindingList(Of SureveyedHoles.HoleMatch)).ListChanged, AddressOf Validhole_OnListChanged
        Else
            Return
        End If

        'Destroy
        _validRings_Map.Remove(aMatch)

    End Sub


#End Region


#Region "Grid helpers"

    ''' <summary>
    ''' The split button of a ring row is only usable while the row pairs a surveyed with a
    ''' planned ring; the other rows get read-only button cells. Ring colours are refreshed too.
    ''' </summary>
    Private Sub Grid_Rings_UpdateButtons()
        For Each row As GridRow In StromaSuperGrid_Rings.PrimaryGrid.Rows
            Dim match = TryCast(row.DataItem, SureveyedHoles.RingMatch)
            If match Is Nothing Then Continue For
            For Each cell As GridCell In row.Cells
                If cell.GridColumn IsNot Nothing AndAlso TypeOf cell.GridColumn Is ColumnButton Then
                    cell.ReadOnly = match.SurveyedRing Is Nothing OrElse match.PlannedRing Is Nothing
                End If
            Next
        Next
        applyBackgroundColorsToRings()
        StromaSuperGrid_Rings.Invalidate()
    End Sub

    ''' <summary>
    ''' Same as Grid_Rings_UpdateButtons for the hole grid: only a row holding both a surveyed and
    ''' a planned hole can be split.
    ''' </summary>
    Private Sub Grid_Holes_UpdateButtons()
        For Each row As GridRow In StromaSuperGrid_Holes.PrimaryGrid.Rows
            Dim match = TryCast(row.DataItem, SureveyedHoles.HoleMatch)
            If match Is Nothing Then Continue For
            For Each cell As GridCell In row.Cells
                If cell.GridColumn IsNot Nothing AndAlso TypeOf cell.GridColumn Is ColumnButton Then
                    cell.ReadOnly = match.SurveyedHole Is Nothing OrElse match.PlannedHole Is Nothing
                End If
            Next
        Next
        StromaSuperGrid_Holes.Invalidate()
    End Sub

    ''' <summary>
    ''' Re-colours the hole cells against the error thresholds and shows the warning in the hole
    ''' grid footer when a cell is over its threshold.
    ''' </summary>
    Private Sub StromaSuperGrid_Holes_Validate()
        applyBackgroundColorsToHoles()
        Dim message As String = errorMessageForHightlightedIncorrectHoles()
        Dim footer = TryCast(StromaSuperGrid_Holes.PrimaryGrid.Footer, GridTextRow)
        If footer IsNot Nothing Then
            footer.Text = message
            footer.Visible = Not String.IsNullOrEmpty(message)
        End If
    End Sub

    ''' <summary>
    ''' Draws the holes of every ring match in the given grid rows (both sides) in the CAD view.
    ''' </summary>
    Private Sub Grid_Rings_SelectRows(rows As IEnumerable)
        CadViewport.CADPaths.Clear()
        If rows Is Nothing Then Return
        For Each item As Object In rows
            Dim row = TryCast(item, GridRow)
            If row Is Nothing Then Continue For
            Dim match = TryCast(row.DataItem, SureveyedHoles.RingMatch)
            If match Is Nothing Then Continue For
            ' Both sides are drawn; a missing side or a side without a ring is skipped.
            For Each entity As RingEntity In {match.SurveyedRing, match.PlannedRing}
                If entity Is Nothing OrElse entity.Ring Is Nothing Then Continue For
                For Each hole As UUBase.Common.Core.Hole In entity.Ring.Holes
                    CadViewport.CADPaths.AddRange(DrawHole(hole))
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Selects, in the ring layout, the hole of the selected ring that carries the match's ID:
    ''' the surveyed hole's ID when there is one, otherwise the planned hole's, as
    ''' SelectResultingRing does for rings.
    ''' </summary>
    Private Sub SelectResultingHole(match As SureveyedHoles.HoleMatch)
        If match Is Nothing Then Return
        ' The surveyed hole's ID takes precedence over the planned hole's.
        Dim source As UUBase.Common.Core.Hole = If(match.SurveyedHole, match.PlannedHole)
        If source Is Nothing Then Return
        Dim ring = HoleLayoutControl1.SelectedRing
        If ring Is Nothing OrElse ring.Ring Is Nothing Then Return
        For Each hole As UUBase.Common.Core.Hole In ring.Ring.Holes
            ' IDs compare ordinally, so the comparison is case-sensitive: "h1" does not select
            ' "H1".
            If String.Equals(hole.Id, source.Id, StringComparison.Ordinal) Then
                HoleLayoutControl1.SelectedHole = hole
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the hole matches of a ring match in the hole grid; an excluded ring shows an empty
    ''' grid (its matches are kept).
    ''' </summary>
    Private Sub Grid_Holes_UpdateResults(match As SureveyedHoles.RingMatch)
        ' A ring with no hole list and an excluded ring both leave the hole grid empty.
        If match Is Nothing OrElse _validRings_Map Is Nothing OrElse Not _validRings_Map.ContainsKey(match) Then
            StromaSuperGrid_Holes.PrimaryGrid.DataSource = Nothing
        ElseIf match.IncludeRing Then
            StromaSuperGrid_Holes.PrimaryGrid.DataSource = _validRings_Map(match)
        Else
            StromaSuperGrid_Holes.PrimaryGrid.DataSource = Nothing
        End If
        Grid_Holes_UpdateButtons()
        StromaSuperGrid_Holes_Validate()
    End Sub

    ''' <summary>
    ''' Builds the hole matches of a newly added ring match: holes with the same ID on both sides
    ''' are paired, the rest get a one-sided match. The list is watched so edits re-validate the
    ''' grid (ValidRing_OnRemovedItem detaches it again).
    ''' </summary>
    Private Sub Grid_Rings_AddResult(match As SureveyedHoles.RingMatch)
        If match Is Nothing Then Return
        If _validRings_Map Is Nothing Then _validRings_Map = New Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of SureveyedHoles.HoleMatch))
        ' A match that already has a list keeps it; a repeated add builds nothing.
        If _validRings_Map.ContainsKey(match) Then Return

        Dim holes As New StromaBindingList(Of SureveyedHoles.HoleMatch)
        Dim planned As New List(Of UUBase.Common.Core.Hole)
        If match.PlannedRing IsNot Nothing AndAlso match.PlannedRing.Ring IsNot Nothing Then
            planned.AddRange(match.PlannedRing.Ring.Holes)
        End If
        If match.SurveyedRing IsNot Nothing AndAlso match.SurveyedRing.Ring IsNot Nothing Then
            ' Surveyed holes come first in surveyed order, then the unpaired planned holes. For
            ' example, surveyed H1, H2, H4 against planned H1, H2, H3 give (H1,H1), (H2,H2),
            ' (H4,none), (none,H3).
            For Each surveyed As UUBase.Common.Core.Hole In match.SurveyedRing.Ring.Holes
                Dim surveyedId As String = surveyed.Id
                Dim partner = planned.FirstOrDefault(Function(h) String.Equals(h.Id, surveyedId, StringComparison.Ordinal))
                ' A paired planned hole leaves the pool, so each planned hole is used at most
                ' once; a second surveyed hole with the same ID gets no partner.
                If partner IsNot Nothing Then planned.Remove(partner)
                holes.Add(New SureveyedHoles.HoleMatch(surveyed, partner))
            Next
        End If
        For Each rest As UUBase.Common.Core.Hole In planned
            holes.Add(New SureveyedHoles.HoleMatch(Nothing, rest))
        Next

        ' Any change to this list re-runs the hole buttons and validation through
        ' Validhole_OnListChanged.
        AddHandler holes.ListChanged, AddressOf Validhole_OnListChanged
        _validRings_Map.Add(match, holes)
    End Sub

    ''' <summary>
    ''' Handles each change to a ring's hole-match list, including the inserts made by a hole split.
    ''' </summary>
    Private Sub Validhole_OnListChanged(sender As Object, e As ListChangedEventArgs)
        Grid_Holes_UpdateButtons()
        StromaSuperGrid_Holes_Validate()
    End Sub

#End Region

End Class
