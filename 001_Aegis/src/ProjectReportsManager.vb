' Lists a project's reports in a read-only SuperGrid bound to the controller's ReportInfoObjects,
' and lets the user select and delete them. The constructor builds the controller from the active
' project before SetupGridData binds the grid to its list, so that order must hold. Selection
' changes drive UpdateControlState, which enables deselect and delete only while rows are
' selected. Delete maps the selected rows back to ReportInfo items, hands them to the controller,
' then rebinds the grid. On close, every listed item's non-null Report is disposed.
Imports DevComponents.DotNetBar.SuperGrid
Imports Srt = Aegis.My.Resources.UI_Strings
Imports CalteNor
Public Class ProjectReportsManager

    ''' <summary>
    ''' Supplies the list the grid shows and carries out removals; it must be set before
    ''' SetupGridData runs.
    ''' </summary>
    Private Controller As ProjectReportsManagerController
    ''' <summary>
    ''' The number in each column's name does not match its display position; the Add calls fix the
    ''' order.
    ''' </summary>
    Private Col1 As GridColumn
    Private Col2 As GridColumn
    Private Col3 As GridColumn
    Private Col4 As GridColumn
    Private Col5 As GridColumn

    ''' <summary>The report manager of the settings' active project.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The ?. operator passes Nothing to the controller when globalSettings is Nothing instead
        ' of throwing here.
        Controller = New ProjectReportsManagerController(globalSettings?.ActiveProject)
        SetupGridData()
    End Sub

    Private Sub SetupGridData()

        ' Columns are built by hand below, so auto-generation is off to keep the bound item's
        ' properties from adding their own columns.
        grid_reports.PrimaryGrid.AutoGenerateColumns = False
        grid_reports.PrimaryGrid.AllowEdit = False
        ' Whole-row selection is what makes SelectedRows and SelectedRowCount the measure used by
        ' delete and UpdateControlState.
        grid_reports.PrimaryGrid.SelectionGranularity = SelectionGranularity.Row
        grid_reports.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.FirstDataCell
        grid_reports.PrimaryGrid.TopLeftHeaderSelectBehavior = DevComponents.DotNetBar.SuperGrid.TopLeftHeaderSelectBehavior.SelectAll

        grid_reports.AttachBasicRowContextMenu()
        ' Each DataPropertyName names the ReportInfo property a cell reads; the Fill column takes
        ' the leftover width while the others size to their content.
        Col1 = New GridColumn(Srt.str_Path1) With {.DataPropertyName = "ReportName", .AutoSizeMode = ColumnAutoSizeMode.Fill}
        Col4 = New GridColumn(Srt.str_Type1) With {.DataPropertyName = "ReportType", .AutoSizeMode = ColumnAutoSizeMode.AllCells}
        Col3 = New GridColumn(Srt.str_Page_Count) With {.DataPropertyName = "PageCount", .AutoSizeMode = ColumnAutoSizeMode.AllCells}
        Col2 = New GridColumn(Srt.str_Size_Bytes) With {.DataPropertyName = "Size", .AutoSizeMode = ColumnAutoSizeMode.AllCells}
        grid_reports.DataSource = Controller.ReportInfoObjects


        ' Add order sets left-to-right display: name, type, page count, size.
        grid_reports.PrimaryGrid.Columns.Add(Col1)
        grid_reports.PrimaryGrid.Columns.Add(Col4)

        grid_reports.PrimaryGrid.Columns.Add(Col3)
        grid_reports.PrimaryGrid.Columns.Add(Col2)

        ' Run once here so the buttons start in the right state before any SelectionChanged event
        ' arrives.
        UpdateControlState()
    End Sub


    Private Sub ManualAssayLoadForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Controller Is Nothing = False Then
            ' Only items still in the list are visited, so reports already removed through
            ' RemoveReports are not disposed here.
            For Each item In Controller.ReportInfoObjects
                If Not item.Report Is Nothing Then
                    item.Report.Dispose()
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Rows whose DataItem is not a ReportInfo are dropped, so the result can be shorter than the
    ''' selection, or empty.
    ''' </summary>
    Private Function GetSelectedReportInfoObjects() As List(Of ProjectReportsManagerController.ReportInfo)
        Dim items As New List(Of ProjectReportsManagerController.ReportInfo)
        For Each Row As GridRow In grid_reports.PrimaryGrid.SelectedRows
            Dim ReportItem As ProjectReportsManagerController.ReportInfo = GetReportInfoFromRow(Row)
            If ReportItem Is Nothing = False Then items.Add(ReportItem)
        Next
        Return items
    End Function

    ''' <summary>
    ''' Returns Nothing both for a non-GridRow argument and for a row bound to something other than
    ''' a ReportInfo.
    ''' </summary>
    Private Function GetReportInfoFromRow(row As Object) As ProjectReportsManagerController.ReportInfo
        Dim Row_ As GridRow
        Row_ = TryCast(row, GridRow)
        If Row_ Is Nothing = False Then
            Return TryCast(Row_.DataItem, ProjectReportsManagerController.ReportInfo)
        End If
        Return Nothing
    End Function

    Private Sub UpdateControlState()

        ' Select-all is never disabled here; only deselect and delete depend on there being a
        ' selection.
        Dim SelectionExists As Boolean = grid_reports.PrimaryGrid.SelectedRowCount > 0
        btn_deselect_all.Enabled = SelectionExists
        btn_delete.Enabled = SelectionExists
    End Sub


    Private Sub btn_select_all_Click(sender As Object, e As System.EventArgs) Handles btn_select_all.Click
        grid_reports.PrimaryGrid.SelectAll()
    End Sub

    Private Sub btn_deselect_all_Click(sender As Object, e As System.EventArgs) Handles btn_deselect_all.Click
        grid_reports.PrimaryGrid.ClearSelectedRows()
    End Sub

    Private Sub btn_delete_Click(sender As Object, e As System.EventArgs) Handles btn_delete.Click
        Dim Objs_ As List(Of ProjectReportsManagerController.ReportInfo)

        Objs_ = GetSelectedReportInfoObjects()
        ' Count is converted to Boolean, so any nonzero count is True and an empty list skips the
        ' controller call.
        If Objs_.Count Then
            Controller.RemoveReports(Objs_)
            ' Clearing the source before reassigning it makes the grid rebuild its rows from the
            ' list as it stands after removal.
            Me.grid_reports.PrimaryGrid.DataSource = Nothing
            Me.grid_reports.PrimaryGrid.DataSource = Controller.ReportInfoObjects
            Me.grid_reports.Refresh()
        End If

    End Sub

    Private Sub btn_export_Click(sender As Object, e As System.EventArgs) Handles btn_export.Click
    End Sub

    Private Sub btn_recover_Click(sender As Object, e As System.EventArgs) Handles btn_recover.Click
    End Sub

    Private Sub btn_export_table_Click(sender As Object, e As System.EventArgs) Handles btn_export_table.Click
    End Sub

    Private Sub btn_export_hole_table_Click(sender As Object, e As System.EventArgs) Handles btn_export_hole_table.Click
    End Sub

    Private Sub grid_reports_SelectionChanged(sender As Object, e As GridEventArgs) Handles grid_reports.SelectionChanged
        UpdateControlState()
    End Sub

    Private Sub grid_reports_RowDoubleClick(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridRowDoubleClickEventArgs) Handles grid_reports.RowDoubleClick
        Dim Item As ProjectReportsManagerController.ReportInfo = GetReportInfoFromRow(e.GridRow)
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        ' Closing raises FormClosed, whose handler disposes the listed reports.
        Close()
    End Sub


End Class
