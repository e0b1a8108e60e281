' Edits a legend's entries (bounds, colors, line width and line style) in a SuperGrid bound to a
' working copy of the legend, so the copy changes directly as the user edits. The constructor
' records where the original sits in the global settings, clones it and builds the grid columns.
' The add and delete buttons change the copy's Entries list. OK sets a flag and closes, and
' FormClosing then commits: it names a new legend through a dialog, puts the copy back at the
' recorded index or appends it, and renders its thumbnail and preview. Cancel closes without
' touching the settings.
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase
Imports UUBase.AdvancedPropertyGrid
Imports UUBase.Common.Core
Imports UUBase.Extensions
Imports CalteNor
Imports System.Drawing.Drawing2D

Public Class LegendForm
    Inherits ChildFormSuperClass


    ''' <summary>
    ''' Set only by the OK button; FormClosing commits only while this is True and clears it first,
    ''' so any later close attempt does not commit again.
    ''' </summary>
    Private _IsOK As Boolean
    Private _Legend As Legend
    ''' <summary>
    ''' -1 means the copy is appended to the global list on OK instead of replacing an existing
    ''' entry.
    ''' </summary>
    Private _LegendIndex As Integer = -1
    Private _Description As GridColumn
    Private _LowerBound As GridColumnDoubleText
    Private _UpperBound As GridColumnDoubleText
    Private _LineColor As GridColumnColor
    Private _FillColor As GridColumnColor
    Private _LineWidth As GridColumnDoubleText
    Private _LineStyle As GridColumn


#Region "Grid Specific"
    ''' <summary>
    ''' Pairs a DashStyle with its display text for the line-style combo; the combo stores the Style
    ''' member in the cell and shows the text.
    ''' </summary>
    Private Structure LineStyles
        Public Sub New(s As DashStyle, name As String)
            Me.Style = s
            Me.Name = name
        End Sub
        Public Property Style As DashStyle
        Public Property Name As String

    End Structure
#End Region

    ''' <summary>
    ''' Edits a copy of the settings' legend (a new legend when Nothing); OK puts the copy in the
    ''' legend's place, or adds it.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, legend As Legend)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The index comes from the instance that was passed in, before cloning. If that instance
        ' is not in the list, IndexOf returns -1 and the copy is appended on OK.
        _LegendIndex = If(legend Is Nothing, -1, globalSettings.Legends.IndexOf(legend))
        ' All edits go to this copy, so closing without OK leaves the settings' legend unchanged.
        _Legend = If(legend Is Nothing, New Legend(), legend.Clone())
        InitSuperGrid()
        BindTrailingZeroButton()
    End Sub

    Private Sub AddNewEntryButton_Click(sender As System.Object, e As System.EventArgs) Handles AddNewEntryButton.Click
        'do not call legend grid selected row changed, unless we have selected a new row.
        Me.legendGrid2.PrimaryGrid.BeginDataUpdate()

        ' Appends to Entries, which the grid uses as its data source, so the new row appears once
        ' the update block ends.
        _Legend.add()

        Me.legendGrid2.PrimaryGrid.EndDataUpdate()
        Me.legendGrid2.Refresh()
    End Sub


    Private Sub DeleteSelectedEntryButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteSelectedEntryButton.Click
        Dim toBeRemoved = New List(Of Legend.LegendEntry)
        ' Selection granularity is Row, so the selected elements are rows; rows whose DataItem is
        ' not a LegendEntry are skipped.
        For Each element As GridElement In Me.legendGrid2.GetSelectedElements
            Dim _LegendEntry = TryCast(DirectCast(element, GridRow).DataItem, Legend.LegendEntry)
            If _LegendEntry IsNot Nothing Then
                toBeRemoved.Add(_LegendEntry)
            End If
        Next
        'remove them in a batch
        Me._Legend.remove(toBeRemoved)
    End Sub


    Private Sub CancelButon_Click(ByVal a As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' With _IsOK still False, FormClosing returns at once and nothing is written back.
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal a As Object, ByVal e As EventArgs) Handles OKButton.Click
        _IsOK = True
        Me.Close()
    End Sub

    Private Sub BindTrailingZeroButton()
        btn_TrailingZero.DataBindings.Clear()
        ' OnPropertyChanged pushes each toggle of the button straight into the grid's
        ' DisplayTrailingZeros, so the formatting changes immediately.
        btn_TrailingZero.DataBindings.Add(New Binding("Checked", legendGrid2, "DisplayTrailingZeros", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub InitSuperGrid()
        legendGrid2.PrimaryGrid.ShowRowHeaders = False
        legendGrid2.PrimaryGrid.UseAlternateRowStyle = False

        legendGrid2.PrimaryGrid.SelectionGranularity = SelectionGranularity.Row
        legendGrid2.PrimaryGrid.InitialSelection = RelativeSelection.PageUp
        legendGrid2.PrimaryGrid.InitialActiveRow = RelativeRow.FirstRow

        legendGrid2.PrimaryGrid.AutoGenerateColumns = False
        legendGrid2.PrimaryGrid.ColumnDragBehavior = ColumnDragBehavior.None
        legendGrid2.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding(2, 0, 2, 0)
        legendGrid2.PrimaryGrid.EnterKeySelectsNextRow = True
        legendGrid2.PrimaryGrid.ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.RowHeaderCells
        ' This later assignment overrides the None set above, so columns can be dragged.
        legendGrid2.PrimaryGrid.ColumnDragBehavior = ColumnDragBehavior.Normal
        legendGrid2.PrimaryGrid.SortCycle = SortCycle.AscDescNone

        ' AutoGenerateColumns is off, so only the seven columns added below are shown. Each one
        ' binds to a LegendEntry property through the JSON_* name constants.
        _Description = New GridColumn(My.Resources.UI_Strings.str_Description) With
            {
                .DataPropertyName = Legend.LegendEntry.JSON_DESCRIPTION,
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .AllowEdit = True,
                .ReadOnly = False,
                .ColumnSortMode = ColumnSortMode.None
            }
        ' The bound columns hide infinity and NaN rather than displaying them as text.
        _LowerBound = New GridColumnDoubleText(My.Resources.UI_Strings.str_Lower_Bound) With
            {
                .DataPropertyName = Legend.LegendEntry.JSON_LOWER_BOUND,
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .AllowEdit = True,
                .ReadOnly = False,
                .ShowInfinity = False,
                .ShowNaN = False,
                .ColumnSortMode = ColumnSortMode.None
            }

        _LowerBound.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        _UpperBound = New GridColumnDoubleText(My.Resources.UI_Strings.str_Upper_Bound) With
            {
                .DataPropertyName = Legend.LegendEntry.JSON_UPPER_BOUND,
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .AllowEdit = True,
                .ReadOnly = False,
                .ShowInfinity = False,
                .ShowNaN = False,
                .ColumnSortMode = ColumnSortMode.None
            }

        _UpperBound.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter

        ' The color columns size to their content and have filtering turned off.
        _LineColor = New GridColumnColor(My.Resources.UI_Strings.str_Line_Color) With
            {
                .AutoSizeMode = ColumnAutoSizeMode.AllCells,
                .DataPropertyName = Legend.LegendEntry.JSON_LINE_COLOR,
                .ReadOnly = False,
                .EnableFiltering = DevComponents.DotNetBar.SuperGrid.Style.Tbool.False,
                .FilterEditType = FilterEditType.ColorPicker
            }
        _FillColor = New GridColumnColor(My.Resources.UI_Strings.str_Fill_Color) With
            {
                .AutoSizeMode = ColumnAutoSizeMode.AllCells,
                .DataPropertyName = Legend.LegendEntry.JSON_FILL_COLOR,
                .ReadOnly = False,
                .EnableFiltering = DevComponents.DotNetBar.SuperGrid.Style.Tbool.False,
                .FilterEditType = FilterEditType.ColorPicker
            }
        _LineWidth = New GridColumnDoubleText(My.Resources.UI_Strings.str_Line_Width) With
            {
                .DataPropertyName = Legend.LegendEntry.JSON_LINE_WIDTH,
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .AllowEdit = True,
                .ReadOnly = False,
                .ColumnSortMode = ColumnSortMode.None
            }
        _LineWidth.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        _LineStyle = New GridColumn(My.Resources.UI_Strings.str_Line_Style) With
       {
           .DataPropertyName = Legend.LegendEntry.JSON_LINE_STYLE,
           .EditorType = GetType(DevComponents.DotNetBar.Controls.ComboBoxEx),
           .AutoSizeMode = ColumnAutoSizeMode.Fill,
           .ReadOnly = False,
           .ColumnSortMode = ColumnSortMode.None
       }
        _LineStyle.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        ' EditorType was set to ComboBoxEx above, so the edit control can be cast to that type.
        Dim ct As DevComponents.DotNetBar.Controls.ComboBoxEx = _LineStyle.EditControl
        Dim list As New System.Collections.Generic.List(Of LineStyles)
        list.Add(New LineStyles(DashStyle.Solid, My.Resources.UI_Strings.str_Solid))
        list.Add(New LineStyles(DashStyle.Dot, My.Resources.UI_Strings.str_Dotted))
        list.Add(New LineStyles(DashStyle.Dash, My.Resources.UI_Strings.str_Dashed))
        list.Add(New LineStyles(DashStyle.DashDot, My.Resources.UI_Strings.str_Dash_Dot))
        list.Add(New LineStyles(DashStyle.DashDotDot, My.Resources.UI_Strings.str_Dash_Dot_Dot))
        ct.DataSource = list
        ct.ValueMember = "Style"
        ' The display member comes from a resource string, so it must resolve to a member of
        ' LineStyles for the names to appear.
        ct.DisplayMember = My.Resources.UI_Strings.str_Name1

        'Add the columns to the grid and initialize the grid options
        legendGrid2.PrimaryGrid.Columns.Add(_Description)
        legendGrid2.PrimaryGrid.Columns.Add(_LowerBound)
        legendGrid2.PrimaryGrid.Columns.Add(_UpperBound)
        legendGrid2.PrimaryGrid.Columns.Add(_LineColor)
        legendGrid2.PrimaryGrid.Columns.Add(_FillColor)
        legendGrid2.PrimaryGrid.Columns.Add(_LineWidth)
        legendGrid2.PrimaryGrid.Columns.Add(_LineStyle)

        legendGrid2.PrimaryGrid.DataSource = _Legend.Entries
        ' Starts at two digits; the digit buttons keep the value between 0 and 15.
        legendGrid2.DisplayedDigits = 2
        legendGrid2.DisplayTrailingZeros = True
        legendGrid2.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric

    End Sub

    ''' <summary>
    ''' Vetoes a bound edit by setting Cancel: a lower bound within 0.00001 of zero is rejected
    ''' (0.000004 is refused, 0.5 is kept), and so is an infinite upper bound. The cell value must
    ''' be a boxed Double for the DirectCast to succeed.
    ''' </summary>
    Private Sub LegendProgrammTable2_CellValueChanged(a As Object, b As GridEditEventArgs)
        If b.GridCell.GridColumn.DataPropertyName = Legend.LegendEntry.JSON_LOWER_BOUND OrElse
            b.GridCell.GridColumn.DataPropertyName = Legend.LegendEntry.JSON_UPPER_BOUND Then
            Dim testVal As Double = DirectCast(b.GridCell.Value, Double)

            If b.GridCell.GridColumn.DataPropertyName = Legend.LegendEntry.JSON_LOWER_BOUND AndAlso testVal.EffectivelyZero(0.00001) Then
                'Cancel the change
                b.Cancel = True
            ElseIf b.GridCell.GridColumn.DataPropertyName = Legend.LegendEntry.JSON_UPPER_BOUND AndAlso Double.IsInfinity(testVal) Then
                b.Cancel = True
            End If
        End If
    End Sub
    Private Sub LegendProgrammTable2_SelectionChanged(a As Object, b As EventArgs)
        Dim SelectedCount = legendGrid2.GetSelectedElements.Count
        ' Delete is enabled only when some rows are selected and at least one entry would remain.
        ' For example, with 3 entries and 2 selected, 3-2=1 enables it; with all 3 selected it is
        ' disabled.
        Me.DeleteSelectedEntryButton.Enabled = ((_Legend.Entries.Count - SelectedCount) >= 1) And (SelectedCount > 0)
    End Sub


    Private Sub LegendForm_FormClosing(ByVal a As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not _IsOK Then Exit Sub
        ' Cleared before the naming dialog, so if naming is cancelled and the form is then closed
        ' another way, nothing is committed.
        _IsOK = False
        ' Only a legend without an Id is asked for a name; an edited legend that already has one
        ' keeps it.
        If Me._Legend.Id Is Nothing Then
            Dim tempname As String = "Unique Legend"
            Dim counter As Integer = 0
            ' Finds the first free suggestion, starting at 1. For example, if "Unique Legend(1)"
            ' and "Unique Legend(2)" exist, the suggestion is "Unique Legend(3)". Ids are compared
            ' with Equals, so the match is case-sensitive.
            Do
                counter += 1
                tempname = String.Format("{0}({1})", "Unique Legend", counter.ToString)
            Loop While (From s As Legend In _global.Legends
                       Where s.Id.Equals(tempname)).Count > 0
            Do
                ' A new dialog is created on each pass, so after a duplicate name is rejected it
                ' reopens with the generated suggestion, not the rejected text.
                Using d As New IdAndDescriptionDialog2(My.Resources.UI_Strings.str_Name_Legend)
                    d.Id = tempname
                    d.ShowDialog(Me)
                    If d.DialogResult = Windows.Forms.DialogResult.OK Then
                        If (From s As Legend In _global.Legends
                            Where s.Id.Equals(d.Id)).Count > 0 Then
                            MessageBox.Show(Me, My.Resources.UI_Strings.str_legend_with_that_name_already_exists, My.Resources.UI_Strings.str_Name_Already_Exists, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            Me._Legend.Id = d.Id
                            ' A missing description is stored as an empty string.
                            Me._Legend.Description = If(d.Description Is Nothing, "", d.Description)
                            Exit Do
                        End If
                    Else
                        ' Dismissing the name dialog cancels the close, so the form stays open
                        ' with the edits intact.
                        e.Cancel = True
                        Exit Sub
                    End If
                End Using
            Loop

        End If


        If _LegendIndex <> -1 Then
            ' Removing and then inserting at the same index keeps the original position of the
            ' legend in the list.
            _global.Legends.RemoveAt(_LegendIndex)
            _global.Legends.Insert(_LegendIndex, _Legend)
        Else
            _global.Legends.Add(_Legend)
        End If
        Dim tableItem As New LegendTableItem With {.Legend = _Legend}
        ' The table item is measured with a Graphics from this form, which is disposed right
        ' after, before the item is passed to GalleryImageItem.
        Using g As Graphics = Me.CreateGraphics()
            tableItem.Measure(g)
        End Using
        Dim galleryItem As New GalleryImageItem(New IReportItem() {tableItem}, "", "")
        ' The images are set on the same object that was just placed in the global list, so the
        ' stored legend receives them.
        _Legend.Thumbnail = galleryItem.ThumbNail
        _Legend.LargePreview = galleryItem.Preview
    End Sub

    Private Sub btn_decrease_digits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
        ' Stops at zero so the digit count never goes negative.
        If legendGrid2.DisplayedDigits > 0 Then
            legendGrid2.DisplayedDigits -= 1
        End If
    End Sub

    Private Sub btn_increase_digits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
        ' The upper limit of 15 caps the number of displayed digits.
        If legendGrid2.DisplayedDigits < 15 Then
            legendGrid2.DisplayedDigits += 1
        End If
    End Sub

End Class
