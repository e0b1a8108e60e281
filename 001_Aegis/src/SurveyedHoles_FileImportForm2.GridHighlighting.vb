' Colors the rings grid and the holes grid of the surveyed-hole import form by comparing each
' planned/surveyed match against the collar, toe and length error thresholds, and reports whether
' any highlighted hole value crosses a threshold. applyBackgroundColors walks every ring row and
' then every hole cell, passing each to a per-row or per-cell overload. Each overload first sets a
' default "included" background and then lets later checks overwrite it, so the last matching rule
' decides the color. Ring rows find their holes through ringMatchItems2HoleMatchItems, which must
' be filled before coloring. errorMessageForHightlightedIncorrectHoles rereads the hole grid's
' cell values rather than the HoleMatch objects.
Option Strict On
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Imports UUBase.Common.BindingList
Imports CalteNor
Imports UUBase.View.Parent
Imports Aegis.SureveyedHoles

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass

#Region " Background Colors "
    ''' <summary>
    ''' These are alternating pairs: every caller tests RowIndex Mod 2 = 0 to choose the ...Odd
    ''' field, so rows with an even RowIndex get the Odd variant and rows with an odd RowIndex get
    ''' the plain one. The IgnoredError pair also marks matched rows and near-zero values, not only
    ''' errors.
    ''' </summary>
    Private backgroundColorIgnored As Background
    Private backgroundColorIgnoredOdd As Background
    Private backgroundColorIgnoredError As Background
    Private backgroundColorIgnoredErrorOdd As Background
    Private backgroundColorIncluded As Background
    Private backgroundColorIncludedOdd As Background
#End Region

    ''' <summary>
    ''' Maps each ring match to its hole matches. A ring that is not a key is left uncolored by the
    ''' ring pass.
    ''' </summary>
    Private ringMatchItems2HoleMatchItems As Dictionary(Of RingMatch, StromaBindingList(Of HoleMatch))


    ''' <summary>
    ''' Returns the resource warning if a hole-grid cell in the Caliber, Item.Delta or Length column
    ''' is at or above CollarErrorThreshold, ToeErrorThreshold or LengthErrorThreshold respectively,
    ''' and String.Empty otherwise. It uses the same &gt;= test that paints a hole cell with the row
    ''' error color, so the message agrees with the red cells. For example, with a threshold of 0.5,
    ''' a value of exactly 0.5 triggers it.
    ''' </summary>
    Private Function errorMessageForHightlightedIncorrectHoles() As String

        Dim result As String

        Dim bHighlightedIncorrect As Boolean

        ' iterate though each hole in the grid
        For Each row As GridRow In StromaSuperGrid_Holes.PrimaryGrid.Rows

            For Each cell As GridCell In row.Cells

                If cell.GridColumn.DataPropertyName.Equals("SurveyedHole.Caliber") OrElse
                cell.GridColumn.DataPropertyName.Equals("Item.Delta") OrElse
                cell.GridColumn.DataPropertyName.Equals("SurveyedHole.Length") Then

                    ' Empty cells yield a Double? without a value, and the HasValue tests skip
                    ' them. The cell value must be a Double or Nothing for DirectCast to succeed.
                    Dim value As Double? = DirectCast(cell.Value, Double?)

                    If cell.GridColumn.DataPropertyName.Equals("SurveyedHole.Caliber") AndAlso value.HasValue AndAlso value.Value >= CollarErrorThreshold Then
                        bHighlightedIncorrect = True
                        Exit For
                    ElseIf cell.GridColumn.DataPropertyName.Equals("Item.Delta") AndAlso value.HasValue AndAlso value.Value >= ToeErrorThreshold Then
                        bHighlightedIncorrect = True
                        Exit For
                    ElseIf cell.GridColumn.DataPropertyName.Equals("SurveyedHole.Length") AndAlso value.HasValue AndAlso value.Value >= LengthErrorThreshold Then
                        bHighlightedIncorrect = True
                        Exit For
                    End If

                End If

            Next cell

            ' Exit For inside the cell loop only leaves the inner loop, so this second exit stops
            ' the row scan at the first hit.
            If bHighlightedIncorrect Then
                Exit For
            End If

        Next row

        If bHighlightedIncorrect Then
            result = My.Resources.UI_Strings.str_May_contain_incorrect_surveyed_holes
        Else
            result = String.Empty
        End If

        Return result

    End Function

    Private Sub reloadGrids()

        RefreshData()

    End Sub

#Region " Helper Methods "

    Private Sub applyBackgroundColors()

        ' color the ring matches grid
        applyBackgroundColorsToRings()

        ' color the holes grid
        applyBackgroundColorsToHoles()

    End Sub

    Private Sub applyBackgroundColorsToRings(ByVal ringMatchItem As GridRow)

        If ringMatchItem Is Nothing Then
            Exit Sub
        End If

        ' cast the grid row to a ring match
        Dim ringMatch As RingMatch = CType(ringMatchItem.DataItem, RingMatch)

        If ringMatch Is Nothing Then
            Exit Sub
        End If

        ' Rings missing from the dictionary keep whatever background they already had.
        If ringMatchItems2HoleMatchItems.ContainsKey(ringMatch) Then
            ' get the holes for the ring match if they exist in the matches holes dictionary
            Dim holes As StromaBindingList(Of HoleMatch) = ringMatchItems2HoleMatchItems(ringMatch)
            ' An even RowIndex selects the Odd variant, as with every other alternating pick in
            ' this file.
            Dim bIsOdd As Boolean = ringMatchItem.RowIndex Mod 2 = 0

            For Each cellItem As GridCell In ringMatchItem.Cells
                cellItem.CellStyles.Default.Background = If(bIsOdd, backgroundColorIncludedOdd, backgroundColorIncluded)
            Next

            ' Colors are applied in order and each step overwrites the last: included, then
            ' ignored or matched, then threshold error, then unmatched-hole error. An excluded
            ' ring stops at the ignored color.
            If Not ringMatch.IncludeRing Then
                For Each cellItem As GridCell In ringMatchItem.Cells
                    cellItem.CellStyles.Default.Background = If(ringMatchItem.RowIndex Mod 2 = 0, backgroundColorIgnoredOdd, backgroundColorIgnored)
                Next
            Else
                ' A ring with both a planned and a surveyed ring gets the IgnoredError pair, which
                ' here marks a matched ring rather than an error.
                If ringMatch.PlannedRing IsNot Nothing AndAlso ringMatch.SurveyedRing IsNot Nothing Then
                    For Each cellItem As GridCell In ringMatchItem.Cells
                        cellItem.CellStyles.Default.Background = If(ringMatchItem.RowIndex Mod 2 = 0, backgroundColorIgnoredErrorOdd, backgroundColorIgnoredError)
                    Next
                End If

                Dim bIncorrect As Boolean = False

                For Each holeItem As HoleMatch In holes

                    ' A difference counts only when it is not NaN and exceeds its threshold by
                    ' more than 1E-06. With a threshold of 0.2, a difference of 0.2000005 is not
                    ' flagged but 0.21 is. For each hole, collar is tested before toe and toe
                    ' before length, and the first offending hole ends the scan.
                    If Not Double.IsNaN(holeItem.CollarDifference) AndAlso
                    Math.Abs(holeItem.CollarDifference - CollarErrorThreshold) > 1E-06 AndAlso
                    holeItem.CollarDifference > CollarErrorThreshold Then
                        ' This method only ever shows the footer; nothing here hides it again.
                        StromaSuperGrid_Rings.PrimaryGrid.Footer.Visible = True
                        bIncorrect = True
                        Exit For
                    ElseIf Not Double.IsNaN(holeItem.ToeDifference) AndAlso
                    Math.Abs(holeItem.ToeDifference - ToeErrorThreshold) > 1E-06 AndAlso
                    holeItem.ToeDifference > ToeErrorThreshold Then
                        StromaSuperGrid_Rings.PrimaryGrid.Footer.Visible = True
                        bIncorrect = True
                        Exit For
                    ElseIf Not Double.IsNaN(holeItem.LengthDifference) AndAlso
                    Math.Abs(holeItem.LengthDifference - LengthErrorThreshold) > 1E-06 AndAlso
                    holeItem.LengthDifference > LengthErrorThreshold Then
                        StromaSuperGrid_Rings.PrimaryGrid.Footer.Visible = True
                        bIncorrect = True
                        Exit For
                    End If

                Next

                If bIncorrect Then
                    For Each cellItem As GridCell In ringMatchItem.Cells
                        cellItem.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cellItem.RowIndex, True))
                    Next
                End If

                ' check if any of the holes are new
                Dim bContainsUnmatchedHoles As Boolean = False

                ' A hole counts as new when it is included and has a surveyed hole but no planned
                ' hole. The scan does not stop early, but any single hit gives the same result.
                For Each holeItem As HoleMatch In ringMatchItems2HoleMatchItems(ringMatch)
                    If holeItem.SurveyedHole IsNot Nothing AndAlso holeItem.PlannedHole Is Nothing AndAlso holeItem.IncludeHole Then
                        bContainsUnmatchedHoles = True
                    End If
                Next

                If bContainsUnmatchedHoles Then
                    For Each cellItem As GridCell In ringMatchItem.Cells
                        cellItem.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cellItem.RowIndex, True))
                    Next
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Colors one hole cell. Select Case True runs only the first case whose expression is True, so
    ''' a null cell, row or column returns without changing any style.
    ''' </summary>
    Private Sub applyBackgroundColorsToHoles(ByVal cell As GridCell)

        Dim holeMatch As HoleMatch
        Dim bIsOdd As Boolean

        Select Case True

            Case IsNothing(cell) OrElse IsNothing(cell.GridRow)
                Exit Sub

            Case IsNothing(cell.GridColumn)
                Exit Sub

            Case Else

                ' The row must be bound to a HoleMatch for this cast and the IncludeHole read that
                ' follows.
                holeMatch = CType(cell.GridRow.DataItem, HoleMatch)
                Dim fieldname As String = cell.GridColumn.DataPropertyName
                bIsOdd = cell.GridRow.RowIndex Mod 2 = 0

                cell.CellStyles.Default.Background = If(bIsOdd, backgroundColorIncludedOdd, backgroundColorIncluded)

                ' An excluded hole repaints its whole row and returns, so none of the column
                ' checks below run. Because the parameterless overload calls this for every cell,
                ' the row is repainted once per cell with the same result.
                If Not holeMatch.IncludeHole Then

                    For Each child In cell.GridRow.Cells
                        child.CellStyles.Default.Background = If(cell.GridRow.RowIndex Mod 2 = 0, backgroundColorIgnoredOdd, backgroundColorIgnored)
                    Next

                    Exit Sub

                ElseIf cell.GridColumn.DataPropertyName = "SurveyedHole.Depth" AndAlso holeMatch.SurveyedHole IsNot Nothing AndAlso holeMatch.PlannedHole Is Nothing AndAlso holeMatch.IncludeHole Then
                    cell.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cell.RowIndex, True))

                End If

                ' On the planned length column, a planned hole with no surveyed counterpart is
                ' flagged.
                If cell.GridColumn.DataPropertyName = "PlannedHole.Length" Then

                    If holeMatch.PlannedHole IsNot Nothing Then

                        ' the planned hole has no surveyed hole
                        If holeMatch.SurveyedHole Is Nothing Then
                            cell.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cell.RowIndex, True))
                        End If

                    End If

                End If

                ' When both holes exist, these two columns get the IgnoredError pair to mark a
                ' matched hole. This cannot overwrite the two error cases above, because those
                ' require one side to be missing.
                If cell.GridColumn.DataPropertyName = "PlannedHole.Length" OrElse cell.GridColumn.DataPropertyName = "SurveyedHole.Depth" Then

                    If holeMatch.PlannedHole IsNot Nothing AndAlso holeMatch.SurveyedHole IsNot Nothing Then
                        cell.CellStyles.Default.Background = If(bIsOdd, backgroundColorIgnoredErrorOdd, backgroundColorIgnoredError)
                    End If

                End If

                If cell.GridColumn.DataPropertyName = "SurveyedHole.Caliber" Then
                    Dim value As Double? = DirectCast(cell.Value, Double?)

                    ' In each numeric column, a value below 0.0001 is treated as zero and gets the
                    ' IgnoredError pair, and a value at or above the threshold gets the row error
                    ' color. Anything in between keeps the included color. For example, with
                    ' LengthErrorThreshold 1.0, a length of 0.00005 goes IgnoredError, 0.4 stays
                    ' included, and 1.0 goes to the error color.
                    If value.HasValue AndAlso value.Value < 0.0001 Then
                        cell.CellStyles.Default.Background = If(bIsOdd, backgroundColorIgnoredErrorOdd, backgroundColorIgnoredError)

                    ElseIf value.HasValue AndAlso value.Value >= CollarErrorThreshold Then
                        cell.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cell.RowIndex, True))

                    End If

                End If

                If cell.GridColumn.DataPropertyName = "Item.Delta" Then
                    Dim value As Double? = DirectCast(cell.Value, Double?)

                    If value.HasValue AndAlso value.Value < 0.0001 Then
                        cell.CellStyles.Default.Background = If(bIsOdd, backgroundColorIgnoredErrorOdd, backgroundColorIgnoredError)

                    ElseIf value.HasValue AndAlso value.Value >= ToeErrorThreshold Then
                        cell.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cell.RowIndex, True))

                    End If

                End If

                If cell.GridColumn.DataPropertyName = "SurveyedHole.Length" Then
                    Dim value As Double? = DirectCast(cell.Value, Double?)

                    If value.HasValue AndAlso value.Value < 0.0001 Then
                        cell.CellStyles.Default.Background = If(bIsOdd, backgroundColorIgnoredErrorOdd, backgroundColorIgnoredError)

                    ElseIf value.HasValue AndAlso value.Value >= LengthErrorThreshold Then
                        cell.CellStyles.Default.Background = New Background(StromaGrid.GetRowErrorColor(cell.RowIndex, True))

                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Colors every ring row; the row overload returns early for rows with no RingMatch data item.
    ''' </summary>
    Private Sub applyBackgroundColorsToRings()

        ' iterate through each ring in the ring matches grid
        For Each ringMatchItem As GridRow In StromaSuperGrid_Rings.PrimaryGrid.Rows

            applyBackgroundColorsToRings(ringMatchItem)

        Next

    End Sub

    ''' <summary>
    ''' Visits every cell rather than every row, because hole coloring is decided per column.
    ''' </summary>
    Private Sub applyBackgroundColorsToHoles()

        ' iterate through each hole in the grid
        For Each row As GridRow In StromaSuperGrid_Holes.PrimaryGrid.Rows

            For Each cell As GridCell In row.Cells

                applyBackgroundColorsToHoles(cell)

            Next

        Next

    End Sub

#End Region

End Class
