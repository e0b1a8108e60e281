' A dialog that edits a drill rig's fixed pivots in a three-column grid (X, Y, maximum hole count)
' and its flag for using them. The constructor fills the grid from the rig through
' _LoadFixedPivots, and OK rebuilds the rig's pivot list from the grid's rows. When the active
' project is not metric, loading applies ConvertFromBase and saving applies ConvertToBase, so
' values are stored in one unit and shown in the other. Ctrl+C and Ctrl+V, caught in
' ProcessCmdKey, move rows to and from the clipboard as tab-separated text. Rows removed in the
' grid are only flagged as deleted, so every pass over the rows skips them and the insert row.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Public Class FixedPivotSettings
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Can be Nothing; every method that uses it checks first, and OK then only cancels.
    ''' </summary>
    Private _drill_rig As UUBase.Common.Core.DrillRig

    ''' <summary>
    ''' The fixed pivots of the drill rig (position and most holes each) and whether the rig uses them; OK writes
    ''' them to the rig. forExistingRings tells that the rig's rings exist already (the caller re-drills them).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, drillRig As UUBase.Common.Core.DrillRig, forExistingRings As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        _drill_rig = drillRig
        ' With no rig, the checkbox keeps its designer state and the grid stays empty.
        If drillRig IsNot Nothing Then UseFixedPivotsCheckBox.Checked = drillRig.UseFixedPivots
        ' Attached before loading, so rows typed into the grid's insert row start with the same
        ' typed zeros as rows added by the button.
        AddHandler PivotGrid.RowSetDefaultValues, AddressOf _Grid_PrimaryGrid_RowSetDefaultValues
        _LoadFixedPivots()
    End Sub

    Private Sub _ButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddRowButton.Click
        ' Uses a Double, Double, Integer literal triple so GetCellValue's DirectCast later finds
        ' values of exactly those types.
        PivotGrid.PrimaryGrid.Rows.Add(New GridRow(0.0R, 0.0R, 0))
    End Sub
    Private Sub _RemoveRowButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveRowButton.Click
        Dim gSelected As SelectedElementCollection = PivotGrid.PrimaryGrid.GetSelectedRows()
        Dim row As GridRow

        For Each row In gSelected

            ' The insert row is the grid's blank entry row, not a pivot, so it is never flagged.
            If (row.IsInsertRow = True) Then
                Continue For
            End If

            ' The row stays in Rows with the flag set; OK, copy and paste all test IsDeleted to
            ' ignore it.
            row.IsDeleted = True

        Next
    End Sub

    Private Sub _OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click


        If (_drill_rig Is Nothing) Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()
            Exit Sub
        Else
            ' The checkbox is written even when the pivot list is left as it was before.
            _drill_rig.UseFixedPivots = UseFixedPivotsCheckBox.Checked

            ' Rows.Count includes rows flagged as deleted, so a grid whose rows were all removed
            ' gives an empty list here, not Nothing.
            If (PivotGrid.PrimaryGrid.Rows.Count > 0) Then

                Dim pivots As New List(Of UUBase.Common.Core.Pivot)
                Dim row As GridRow
                Dim x As Double
                Dim y As Double
                Dim max As Integer
                For Each row In PivotGrid.PrimaryGrid.Rows
                    If (row.IsDeleted = True) Then
                        Continue For
                    End If

                    If (row.IsInsertRow) Then
                        Continue For
                    End If

                    ' Empty cells read as zero, so a blank X or Y becomes a pivot at that
                    ' coordinate rather than being skipped.
                    x = GetCellValue(Of Double)(row.Cells(0), 0.0)
                    y = GetCellValue(Of Double)(row.Cells(1), 0.0)
                    max = GetCellValue(Of Integer)(row.Cells(2), 0)

                    Dim converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.mm, UUBase.Common.Math.Units.Length.Unit.meters)
                    ' Mirrors _LoadFixedPivots: text shown with ConvertFromBase is turned back
                    ' with ConvertToBase, so a load and save that change nothing keep the stored
                    ' values.
                    If (_global.ActiveProject.Metric = False) Then
                        x = converter.ConvertToBase(x)
                        y = converter.ConvertToBase(y)
                    End If

                    Dim pt As New UUBase.Common.Math.Geometry.Point2(x, y)
                    Dim pivot As New UUBase.Common.Core.Pivot(pt, max)
                    pivots.Add(pivot)

                Next

                ' The rig receives a new list, replacing any earlier pivots completely.
                _drill_rig.FixedPivots = pivots

            Else
                _drill_rig.FixedPivots = Nothing
            End If

            DialogResult = System.Windows.Forms.DialogResult.OK

        End If


        Close()
    End Sub
    Private Sub _Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub _LoadFixedPivots()

        If (_drill_rig IsNot Nothing) Then

            ' Column alignment and the 0 to 1000 whole-number editor for the third column are only
            ' set up when the rig already has at least one pivot.
            If (_drill_rig.FixedPivots IsNot Nothing) Then
                If (_drill_rig.FixedPivots.Count > 0) Then
                    With PivotGrid.PrimaryGrid

                        .Columns("XGridColumn").CellStyles.Default.Alignment = Style.Alignment.MiddleCenter
                        .Columns("YGridColumn").CellStyles.Default.Alignment = Style.Alignment.MiddleCenter

                        With .Columns("GridColumn3")
                            .CellStyles.Default.Alignment = Style.Alignment.MiddleCenter
                            .EditorType = GetType(GridNumericUpDownEditControl)
                            With CType(CType(.EditControl, GridNumericUpDownEditControl), NumericUpDown)
                                .Minimum = 0
                                .Maximum = 1000
                                .DecimalPlaces = 0
                                .Increment = 1
                            End With
                        End With

                        Dim converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.mm, UUBase.Common.Math.Units.Length.Unit.meters)

                        Dim x As Double
                        Dim y As Double
                        Dim new_row As GridRow

                        For Each pivot As UUBase.Common.Core.Pivot In _drill_rig.FixedPivots
                            x = pivot.LocalPoint.x
                            y = pivot.LocalPoint.y

                            ' The metric flag is read on each pass; with metric on, stored values
                            ' are shown unchanged.
                            If (_global.ActiveProject.Metric = False) Then
                                x = converter.ConvertFromBase(x)
                                y = converter.ConvertFromBase(y)
                            End If

                            ' The Integer hole count and Double coordinates match the types
                            ' GetCellValue(Of T) casts to on OK and copy.
                            new_row = New GridRow(x, y, pivot.MaximumHoleCount)

                            .Rows.Add(new_row)

                        Next
                    End With

                End If
            End If

        End If


    End Sub

    Private Sub _Grid_PrimaryGrid_RowSetDefaultValues(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridRowSetDefaultValuesEventArgs)
        ' Only fills values when a row is first initialised, so values the user has already
        ' entered are left alone.
        If (e.NewRowContext = NewRowContext.RowInit) Then
            With e.GridRow

                .Cells(0).Value = 0.0R
                .Cells(1).Value = 0.0R
                .Cells(2).Value = 0

            End With
        End If
    End Sub

    ''' <summary>
    ''' DirectCast only unboxes when the value is already of type T, which is why every place that
    ''' fills the grid uses 0.0R and Integer values; null or missing cells give the default instead.
    ''' </summary>
    Private Function GetCellValue(Of T)(ByVal cell As GridCell, ByVal default_value As T) As T

        If (cell Is Nothing OrElse cell.IsValueNull) Then
            Return default_value
        End If

        Return DirectCast(cell.Value, T)

    End Function
    ''' <summary>
    ''' Parses clipboard text with the current culture's number format, the same one AppendFormat
    ''' uses when copying, so copied rows paste back unchanged.
    ''' </summary>
    Private Function GetCellValue(ByVal text As String, ByVal default_value As Double) As Double
        Dim result As Double
        If (String.IsNullOrEmpty(text) = False) Then
            If (Double.TryParse(text, result) = True) Then
                Return result
            End If
        End If

        Return default_value
    End Function
    Private Function GetCellValue(ByVal text As String, ByVal default_value As Integer) As Integer
        Dim result As Integer
        If (String.IsNullOrEmpty(text) = False) Then
            If (Integer.TryParse(text, result) = True) Then
                Return result
            End If
        End If
        Return default_value
    End Function

    Private Sub _CopySelectedRows()

        ' With nothing selected, all live rows are copied; otherwise only selected ones.
        Dim copy_all As Boolean = (PivotGrid.PrimaryGrid.SelectedRowCount = 0)
        Dim str As New Text.StringBuilder
        Dim row As GridRow
        Dim x As Double
        Dim y As Double
        Dim max As Integer
        For Each row In PivotGrid.PrimaryGrid.Rows
            If (row.IsDeleted = True) Then
                Continue For
            End If

            If (row.IsInsertRow) Then
                Continue For
            End If

            If (copy_all = False) Then
                If (row.IsSelected = False) Then
                    Continue For
                End If

            End If

            x = GetCellValue(Of Double)(row.Cells(0), 0.0)
            y = GetCellValue(Of Double)(row.Cells(1), 0.0)
            max = GetCellValue(Of Integer)(row.Cells(2), 0)
            ' Each line starts with a tab, e.g. X 1.5, Y 2.25, max 4 gives tab 1.5 tab 2.25 tab 4;
            ' the paste split drops the empty leading field, giving the three cells 1.5, 2.25 and
            ' 4.
            str.AppendFormat("{0}{1}{0}{2}{0}{3}", ControlChars.Tab, x, y, max).AppendLine()

        Next

        ' An empty result leaves the clipboard untouched.
        If (str.Length <> 0) Then
            My.Computer.Clipboard.SetText(str.ToString())
        End If

    End Sub
    Private Sub _PasteCopiedValuesIntoSelectedCells()

        Dim str_rows As List(Of List(Of String))
        Dim str_queue As Queue(Of List(Of String))
        Dim str_row As List(Of String)
        Dim index_active_row As Integer
        Dim row As GridRow
        Dim new_row As GridRow

        str_rows = _GetCopiedCells_StringValues()

        If (str_rows Is Nothing) Then
            Exit Sub
        End If

        If (str_rows.Count = 0) Then
            Exit Sub
        End If

        str_queue = New Queue(Of List(Of String))(str_rows)

        index_active_row = 0
        ' Pasting starts at the active row, or at the first row when none is active.
        If (PivotGrid.PrimaryGrid.ActiveRow IsNot Nothing) Then
            index_active_row = PivotGrid.PrimaryGrid.ActiveRow.Index
        End If

        For Each row In PivotGrid.PrimaryGrid.Rows

            If (row.IsDeleted = True OrElse row.IsInsertRow = True) Then
                Continue For
            End If

            ' Existing rows at or after the active row are overwritten in order, one clipboard
            ' line each; earlier rows are passed over.
            If (row.Index >= index_active_row) Then

                str_row = str_queue.Dequeue()

                ' A line with fewer than three cells shows a message and stops the paste, leaving
                ' any rows already written in place.
                If (_ValidateCopiedValues(str_row) = False) Then
                    Exit Sub
                End If

                new_row = _CreateGridRow_FromStrings(str_row)

                If (new_row IsNot Nothing) Then
                    row.Cells(0).Value = new_row.Cells(0).Value
                    row.Cells(1).Value = new_row.Cells(1).Value
                    row.Cells(2).Value = new_row.Cells(2).Value
                End If

            End If

            ' Stops once every clipboard line is used, so rows beyond the pasted block keep their
            ' values.
            If (str_queue.Count = 0) Then
                Exit For
            End If

        Next

        ' Lines left over after the last existing row are added as new rows, e.g. five lines
        ' pasted from the second of three rows overwrite two rows and add three.
        While (str_queue.Count > 0)

            str_row = str_queue.Dequeue()

            If (_ValidateCopiedValues(str_row) = False) Then
                Exit Sub
            End If

            new_row = _CreateGridRow_FromStrings(str_row)

            If (new_row IsNot Nothing) Then
                PivotGrid.PrimaryGrid.Rows.Add(new_row)
            End If

        End While

    End Sub

    Private Function _ValidateCopiedValues(ByVal str_row As List(Of String)) As Boolean

        ' Only a minimum is checked; cells after the third are ignored by
        ' _CreateGridRow_FromStrings.
        If (str_row.Count < 3) Then
            MessageBox.Show(My.Resources.UI_Strings.str_The_number_of_columns_is_less_than_the, My.Resources.UI_Strings.str_Aegis_Cannot_paste_copied_values_into, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True

    End Function
    Private Function _CreateGridRow_FromStrings(ByVal str_row As List(Of String)) As GridRow

        Dim x As Double
        Dim y As Double
        Dim z As Integer

        If (str_row Is Nothing) Then
            Return Nothing
        End If

        If (str_row.Count < 3) Then
            Return Nothing
        End If

        ' Text that fails to parse becomes zero rather than rejecting the row.
        x = GetCellValue(str_row(0), 0.0)
        y = GetCellValue(str_row(1), 0.0)
        z = GetCellValue(str_row(2), 0)

        Return New GridRow(x, y, z)

    End Function
    Private Function _GetCopiedCells_StringValues() As List(Of List(Of String))

        If (Clipboard.ContainsText() = False) Then
            Return Nothing
        End If

        Dim str_row_seperator As String = Environment.NewLine
        Dim cell_seperators As Char() = {ControlChars.Tab, ";"c}

        ' Rows are split on the platform newline with empty lines dropped, so a trailing line
        ' break adds no row.
        Dim str_rows As String() = Clipboard.GetText(TextDataFormat.Text).Split({str_row_seperator}, StringSplitOptions.RemoveEmptyEntries)
        Dim str_cells As String()
        Dim result As New List(Of List(Of String))


        For Each str_row As String In str_rows
            ' Tab and semicolon both separate cells, and empty fields are removed, so two adjacent
            ' separators count as one.
            str_cells = str_row.ToString().Split(cell_seperators, StringSplitOptions.RemoveEmptyEntries)

            ' Lines made only of separators produce no cells and are left out.
            If (str_cells.Length <= 0) Then
            Else
                result.Add(New List(Of String)(str_cells))
            End If

        Next


        Return result

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData


            ' Handled keys return True below, so the grid and form do not also act on Ctrl+C or
            ' Ctrl+V.
            Case Keys.Control Or Keys.C
                _CopySelectedRows()

            Case Keys.Control Or Keys.V
                _PasteCopiedValuesIntoSelectedCells()

            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)

        End Select

        Return True
    End Function
#Region "Implements Interface INotifyPropertyChanged"

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given name for any bound listener.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub
#End Region
End Class
