' Keeps the fixed pivot grid and DrillRig.FixedPivots in step through clipboard copy and paste and
' through single-cell edits. Ctrl+C writes each chosen row as tab-separated x, y and count text.
' Ctrl+V turns clipboard lines into string lists, overwrites grid rows from the active row
' downward, appends any lines left over, then rebuilds FixedPivots from grid row positions. A cell
' edit changes only the matching pivot field. Grid row index is assumed to equal list position
' throughout, and bit diameters are checked for near-duplicates.
Imports System.Collections.Generic
Imports System.Text
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Layout
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Namespace DBAdmin.Drill
Partial Public Class DrillForm2
  Inherits Aegis.ChildFormSuperClass

  Private Sub FixedPivotGrid_GridRowSetDefaultValues(ByVal sender As Object, ByVal e As GridRowSetDefaultValuesEventArgs)
    ' Boxes a Double, Double and Integer into the new row, because the later DirectCast calls need
    ' exactly those boxed types to unbox.
    If e.NewRowContext = NewRowContext.None Then
      Dim gr = e.GridRow
      gr.Cells(0).Value = 0.0
      gr.Cells(1).Value = 0.0
      gr.Cells(2).Value = 0
    End If
  End Sub

  ''' <summary>
  ''' Null or missing cells yield the default; otherwise DirectCast needs the boxed value to be
  ''' exactly T and does not convert it.
  ''' </summary>
  Private Function GetCellValue(Of T)(ByVal cell As GridCell, default_value As T) As T
    If cell Is Nothing OrElse cell.IsValueNull Then
      Return default_value
    Else
      Return DirectCast(cell.Value, T)
    End If
  End Function

  ''' <summary>
  ''' Null or empty text gives the default, and so does text that TryParse rejects under the current
  ''' culture.
  ''' </summary>
  Private Function GetDoubleFromString(ByVal val As String, default_value As Double) As Double
    Dim result As Double
    If String.IsNullOrEmpty(val) Then
      result = default_value
    ElseIf Double.TryParse(val, result) = False Then
      result = default_value
    End If
    Return result
  End Function

  ''' <summary>
  ''' Same rule as the Double parser: empty or unparsable text gives the default.
  ''' </summary>
  Private Function GetIntFromString(ByVal val As String, default_value As Integer) As Integer
    Dim result As Integer
    If String.IsNullOrEmpty(val) Then
      result = default_value
    ElseIf Integer.TryParse(val, result) = False Then
      result = default_value
    End If
    Return result
  End Function

#Region "Copy Fixed Points to Clipboard"
  Private Sub FixedPivotGrid_CopySelectedToClipboard()
    Dim allrows As Boolean
    ' With no rows selected, every live row is copied.
    allrows = Me.FixedPivotGrid.PrimaryGrid.SelectedRowCount = 0
    Dim sb As New System.Text.StringBuilder
    For Each row As GridElement In Me.FixedPivotGrid.PrimaryGrid.Rows
      If CType(row, GridRow).IsDeleted Then Continue For
      If CType(row, GridRow).IsInsertRow Then Continue For
      If allrows = False AndAlso CType(row, GridRow).IsSelected = False Then Continue For
      Dim lx As Double = GetCellValue(Of Double)(CType(row, GridRow).Cells(0), 0.0)
      Dim ly As Double = GetCellValue(Of Double)(CType(row, GridRow).Cells(1), 0.0)
      Dim rad As Integer = GetCellValue(Of Integer)(CType(row, GridRow).Cells(2), 0)
      ' The format puts one tab before x and three tabs between fields, so 1.5, 2, 3 becomes tab
      ' 1.5, three tabs, 2, three tabs, 3. Paste removes empty entries, so it reads this back as
      ' three fields.
      sb.AppendFormat("{0}{1}{0}{0}{0}{2}{0}{0}{0}{3}", ControlChars.Tab, lx, ly, rad).AppendLine()
    Next
    ' If nothing qualified, the clipboard is left as it was.
    If sb.Length = 0 Then Return
    My.Computer.Clipboard.SetText(sb.ToString)
  End Sub
#End Region

#Region "Paste Fixed Pivots from Clipboard"

  Private Sub FixedPivotGrid_PasteFromClipboard()
    Dim clipboard_content As List(Of List(Of String)) = GetValuesFromClipboard()
    If clipboard_content Is Nothing OrElse clipboard_content.Count = 0 Then Return
    Dim rows As New Queue(Of List(Of String))(clipboard_content)

    ' Rows above the active row are kept, and overwriting starts at the active row's index or at
    ' row 0.
    Dim counter As Integer = 0
    If Me.FixedPivotGrid.PrimaryGrid.ActiveRow IsNot Nothing Then
      counter = Me.FixedPivotGrid.PrimaryGrid.ActiveRow.Index
    End If

    For Each row As GridElement In Me.FixedPivotGrid.PrimaryGrid.Rows
      Dim cur_row As GridRow = CType(row, GridRow)
      If cur_row.IsDeleted OrElse cur_row.IsInsertRow Then Continue For
      If cur_row.Index < counter Then Continue For
      ' The queue cannot be empty here: it starts non-empty and the loop exits as soon as the last
      ' line is used.
      Dim values As List(Of String) = rows.Dequeue()
      ' A short line stops the whole paste. Rows already overwritten stay changed, and the
      ' FixedPivots rebuild below does not run.
      If ValidateList(values) = False Then Return
      ' Builds a detached row only to carry the parsed, typed values into the existing row's
      ' cells.
      Dim new_row As GridRow = CreateNewGridRow(values)
      If new_row IsNot Nothing Then
        cur_row.Cells(0).Value = new_row.Cells(0).Value
        cur_row.Cells(1).Value = new_row.Cells(1).Value
        cur_row.Cells(2).Value = new_row.Cells(2).Value
      End If
      If rows.Count = 0 Then Exit For
    Next

    ' Lines still queued after the last existing row become new grid rows.
    Do While rows.Count > 0
      Dim values As List(Of String) = rows.Dequeue()
      If ValidateList(values) = False Then Return
      Dim new_row As GridRow = CreateNewGridRow(values)
      If new_row IsNot Nothing Then
        Me.FixedPivotGrid.PrimaryGrid.Rows.Add(new_row)
      End If
    Loop

    ' A row whose index is past the end of FixedPivots is appended. Any other row replaces the
    ' pivot at the same index, so the list mirrors the grid order.
    For Each element As GridElement In Me.FixedPivotGrid.PrimaryGrid.Rows
      Dim grid_row As GridRow = TryCast(element, GridRow)
      If grid_row IsNot Nothing Then
        If grid_row.IsDeleted Then Continue For
        If grid_row.IsInsertRow Then Continue For
        If grid_row.Index >= Me.DrillRig.FixedPivots.Count Then
          Dim pivot As New Pivot(New Point2(DirectCast(grid_row(0).Value, Double), DirectCast(grid_row(1).Value, Double)), DirectCast(grid_row(2).Value, Integer))
          Me.DrillRig.FixedPivots.Add(pivot)
        Else
          Dim new_pivot As New Pivot(New Point2(DirectCast(grid_row(0).Value, Double), DirectCast(grid_row(1).Value, Double)), DirectCast(grid_row(2).Value, Integer))
          Me.DrillRig.FixedPivots(grid_row.Index) = new_pivot
        End If
      End If
    Next
  End Sub

  Private Function ValidateList(ByVal values As List(Of String)) As Boolean
    Dim result As Boolean
    ' Fields beyond the third are ignored; fewer than three warns the user and rejects the line.
    If values.Count < 3 Then
      MessageBox.Show(My.Resources.UI_Strings.str_The_number_of_columns_is_less_than_the, My.Resources.UI_Strings.str_Aegis_Cannot_paste_copied_values_into, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      result = False
    Else
      result = True
    End If
    Return result
  End Function

  Private Function CreateNewGridRow(ByVal values As List(Of String)) As GridRow
    If values Is Nothing Then Return Nothing
    If values.Count < 3 Then Return Nothing
    ' Unparsable fields fall back to 0, so a line such as "a;b;c" still yields the row 0, 0, 0.
    Dim lx As Double = GetDoubleFromString(values(0), 0.0)
    Dim ly As Double = GetDoubleFromString(values(1), 0.0)
    Dim rad As Integer = GetIntFromString(values(2), 0)
    Return New GridRow(lx, ly, rad)
  End Function

  Private Function GetValuesFromClipboard() As List(Of List(Of String))
    ' Non-text clipboard content returns Nothing, which the paste treats as doing nothing.
    If Not Clipboard.ContainsText() Then Return Nothing
    Dim line_separators As String() = New String() {Environment.NewLine}
    Dim value_separators As Char() = New Char() {ControlChars.Tab, ";"c}
    ' Lines are split only on Environment.NewLine, and blank lines are dropped.
    Dim lines As String() = Clipboard.GetText(TextDataFormat.Text).Split(line_separators, StringSplitOptions.RemoveEmptyEntries)
    Dim result As New List(Of List(Of String))
    For Each line As String In lines
      ' Tab or semicolon both separate fields, so "1.5;2;3" and the copied tab format parse the
      ' same way.
      Dim values As String() = line.ToString().Split(value_separators, StringSplitOptions.RemoveEmptyEntries)
      If values.Length > 0 Then
        result.Add(New List(Of String)(values))
      End If
    Next
    Return result
  End Function
#End Region

  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
    ' Ctrl+C and Ctrl+V run the grid copy and paste and return True so the keys go no further.
    ' Every other key goes to the base handler.
    If keyData = (Keys.C Or Keys.Control) Then
      FixedPivotGrid_CopySelectedToClipboard()
    ElseIf keyData = (Keys.V Or Keys.Control) Then
      FixedPivotGrid_PasteFromClipboard()
    Else
      Return MyBase.ProcessCmdKey(msg, keyData)
    End If
    Return True
  End Function

  Private Sub FixedPivotGrid_EndEdit(ByVal sender As Object, ByVal e As GridEditEventArgs)
    Dim row_index As Integer = e.GridCell.RowIndex
    Dim cell As GridCell = e.GridCell
    Dim row As GridRow = e.GridCell.GridRow
    If Me.DrillRig.FixedPivots Is Nothing Then
      Me.DrillRig.FixedPivots = New List(Of Pivot)
    End If
    ' An index equal to the list count means a row was just committed from the insert row, so a
    ' whole pivot is appended instead of one field being updated.
    If row_index = Me.DrillRig.FixedPivots.Count Then
      Dim pivot As New Pivot(New Point2(DirectCast(row(0).Value, Double), DirectCast(row(1).Value, Double)), DirectCast(row(2).Value, Integer))
      Me.DrillRig.FixedPivots.Add(pivot)
    ElseIf cell.ColumnIndex = 0 Then
      ' Point2 is rebuilt with the unedited coordinate carried over from the stored pivot.
      Me.DrillRig.FixedPivots(cell.RowIndex).LocalPoint = New Point2(DirectCast(cell.Value, Double), Me.DrillRig.FixedPivots(cell.RowIndex).LocalPoint.y)
    ElseIf cell.ColumnIndex = 1 Then
      Me.DrillRig.FixedPivots(cell.RowIndex).LocalPoint = New Point2(Me.DrillRig.FixedPivots(cell.RowIndex).LocalPoint.x, DirectCast(cell.Value, Double))
    Else
      ' Any column other than 0 or 1 is treated as the maximum hole count.
      Me.DrillRig.FixedPivots(cell.RowIndex).MaximumHoleCount = DirectCast(cell.Value, Integer)
    End If
  End Sub

  Private Sub HoleDiameterGrid_AfterEdit(ByVal sender As Object, ByVal e As Stroma.Grid.AfterEditEventArgs) Handles BitDiameterGridControl.AfterEdit
    If _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Return
    ' Goes on only when DataItem equals the empty string; otherwise the edit is left alone.
    If String.Compare(e.DataItem, "", True) <> 0 Then Return
    Dim new_diameter As Double = DirectCast(e.Value, Double)
    Dim edited As DrillRigHoleDiameter = DirectCast(e.Item, DrillRigHoleDiameter)
    For Each diameter As DrillRigHoleDiameter In Me.DrillRig.AvailableHoleDiameters
      ' The edited item is skipped by GUID. Diameters within 0.1 count as duplicates, so 76.0
      ' against a new 76.05 is rejected, but 76.2 is accepted.
      If diameter.GUID <> edited.GUID AndAlso Math.Abs(diameter.HoleDiameter - new_diameter) < 0.1 Then
        MessageBox.Show(Me, My.Resources.UI_Strings.str_Duplicate_bit_diameters_are_not, My.Resources.UI_Strings.str_Aegis_Duplicate_Bit_Diameters)
        ' Cancelling the edit keeps the old diameter.
        e.Cancel = True
        Return
      End If
    Next
  End Sub

  Private Sub UseFixedPivotsCheckBox_CheckedChanged()
    ' Stores the flag on the rig and passes the same state on to SetFixedPivotControlStatus.
    Me.DrillRig.UseFixedPivots = Me.UseFixedPivotsCheckBox.Checked
    SetFixedPivotControlStatus(Me.UseFixedPivotsCheckBox.Checked)
  End Sub

End Class
End Namespace
