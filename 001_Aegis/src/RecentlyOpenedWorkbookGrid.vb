' Shows a list of recent workbook headers in a SuperGrid and lets the user open one, show its
' folder in Explorer, or remove entries. Assigning RecentWorkbooks or calling SetRecentWorkbooks
' rebinds the grid and rebuilds its six columns, sorted by last-opened date, newest first. Opening
' goes through OpenBreak, which raises WorkbookOpened with the full path only when the file still
' exists. Otherwise it warns, drops the header from the list and saves the list again. Saving
' writes the list as JSON into GlobalSettings.RecentCalculators, so GlobalSettings must be
' assigned before any deletion or missing-file case runs.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase
Imports CalteNor

Public Class RecentlyOpenedWorkbookGrid
    Implements IOpenWorkbook

    ''' <summary>
    ''' Event to suggest to open workbook
    ''' </summary>
    Public Event WorkbookOpened As IOpenWorkbook.WorkbookOpenedEventHandler Implements IOpenWorkbook.WorkbookOpened

    Public Event ControlOpened(sender As Object)

    ''' <summary>
    ''' SaveRecentCalculators dereferences this without a null check. Assign it before the user can
    ''' delete rows or open a missing file.
    ''' </summary>
    Public Property GlobalSettings As GlobalSettings

    Public Property RecentWorkbooks As BindingList(Of BreakFileHeader)
        Get
            Return m_recentWorkbooks
        End Get
        Set(ByVal value As BindingList(Of BreakFileHeader))
            ' The field is stored even when value is Nothing. PopulateRecentWBGrid then exits
            ' early, so the grid keeps showing its previous data source.
            m_recentWorkbooks = value
            PopulateRecentWBGrid(value)
        End Set
    End Property

    ''' <summary>
    ''' Copies the headers into a new BindingList, so later changes to header_list do not reach the
    ''' grid. A Nothing argument throws in the For Each.
    ''' </summary>
    Public Sub SetRecentWorkbooks(header_list As List(Of BreakFileHeader))
        m_recentWorkbooks = New BindingList(Of BreakFileHeader)
        For Each header As BreakFileHeader In header_list
            ' The getter returns the new field assigned just above, so these adds go into the
            ' fresh list rather than the previous one.
            RecentWorkbooks.Add(header)
        Next
        ' Populates once after all adds instead of once per item, which assigning through the
        ' property setter would cause.
        PopulateRecentWBGrid(RecentWorkbooks)
    End Sub

    'Get user to open the file manually.
    Private Sub Button_OpenDir(sender As Object, e As EventArgs)
        ' Needs at least one selected row. If several are selected, only the first row in
        ' SelectedRows is used.
        If SuperGridControl1.PrimaryGrid.SelectedRowCount < 1 Then
            Exit Sub
        End If

        Dim row As GridRow = TryCast(SuperGridControl1.PrimaryGrid.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0), GridRow)
        If row Is Nothing Then
            Exit Sub
        End If

        Dim currentBreak As BreakFileHeader = TryCast(row.DataItem, BreakFileHeader)
        If currentBreak Is Nothing Then
            Exit Sub
        End If

        ' Takes the folder part of the stored full path. For example, a file in folder A\B gives
        ' A\B.
        Dim path As String = IO.Path.GetDirectoryName(currentBreak.FullPath)
        ' If the folder is gone, nothing happens and the user gets no message.
        If IO.Directory.Exists(path) Then
            UUBase.Common.files.Paths.OpenFilePathInExplorer(path)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same selection rules as the folder handler. Only the first selected row is opened,
    ''' and the existence check is left to OpenBreak.
    ''' </summary>
    Private Sub Button_Open(sender As Object, e As EventArgs)
        If SuperGridControl1.PrimaryGrid.SelectedRowCount < 1 Then
            Exit Sub
        End If

        Dim row As GridRow = TryCast(SuperGridControl1.PrimaryGrid.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0), GridRow)
        If row Is Nothing Then
            Exit Sub
        End If

        'Open
        Dim header = TryCast(row.DataItem, BreakFileHeader)
        If header IsNot Nothing Then
            OpenBreak(header)
        End If
    End Sub

    Private Sub ButtonX_DeleteRow(sender As Object, e As EventArgs)
        Dim SelectedRows As New List(Of Integer)

        If SuperGridControl1.PrimaryGrid.Rows.Count > 0 Then
            ' Walks from the last row to the first, so the indices are collected in descending
            ' order. Removing them in that order keeps the remaining indices valid. For example,
            ' with rows 1 and 3 selected the list is [3, 1], and removing row 3 first leaves row 1
            ' at index 1.
            For i As Integer = SuperGridControl1.PrimaryGrid.Rows.Count - 1 To 0 Step -1
                If CType(SuperGridControl1.PrimaryGrid.Rows(i), GridRow).IsSelected Then
                    SelectedRows.Add(i)
                End If
            Next

            For Each RowIndex As Integer In SelectedRows
                SuperGridControl1.PrimaryGrid.Rows.RemoveAt(RowIndex)
            Next
        Else
            If SuperGridControl1.PrimaryGrid.ActiveRow IsNot Nothing Then
                SuperGridControl1.PrimaryGrid.Rows.Remove(SuperGridControl1.PrimaryGrid.ActiveRow)
            End If
        End If

        ' Saves RecentWorkbooks to settings after the grid rows are removed.
        SaveRecentCalculators()
    End Sub

    ''' <summary>
    ''' The parameter hides the RecentWorkbooks property inside this method. A Nothing argument
    ''' leaves both the data source and the columns unchanged.
    ''' </summary>
    Private Sub PopulateRecentWBGrid(ByVal RecentWorkbooks As BindingList(Of BreakFileHeader))
        If RecentWorkbooks Is Nothing Then
            Exit Sub
        End If
        ' Columns are cleared and rebuilt on every call, so calling this again does not add
        ' duplicate columns. Each column below binds to a BreakFileHeader property through its
        ' DataPropertyName constant, and all of them are read-only.
        SuperGridControl1.PrimaryGrid.DataSource = RecentWorkbooks

        'Clean up old columns before proceeding.
        SuperGridControl1.PrimaryGrid.Columns.Clear()
        'Add Name columns
        Dim WorkbookHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Workbook) With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .HeaderText = My.Resources.UI_Strings.str_Workbook,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_FILE_NAME,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
            }
        Dim CreatedByHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Created_By) With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .HeaderText = My.Resources.UI_Strings.str_Created_By,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_OWNER,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
            }
        Dim LastOpenedHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Last_Opened) With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .HeaderText = My.Resources.UI_Strings.str_Last_Opened,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_LAST_OPENED,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDateTimePickerEditControl)
            }
        Dim LastModifiedHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Last_Modified) With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .HeaderText = My.Resources.UI_Strings.str_Last_Modified,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_LAST_MODIFIED,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDateTimePickerEditControl)
            }

        Dim CreatedHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Created) With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .HeaderText = My.Resources.UI_Strings.str_Created,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_CREATED_DATE,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDateTimePickerEditControl)
        }
        ' This is the only Fill column. It takes the width left over after the other five size to
        ' their headers.
        Dim PathHeader As GridColumn = New GridColumn(My.Resources.UI_Strings.str_Location) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Location,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = BreakFileHeader.PI_FULL_PATH,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
        }
        SuperGridControl1.PrimaryGrid.Columns.Add(WorkbookHeader)
        SuperGridControl1.PrimaryGrid.Columns.Add(CreatedByHeader)
        SuperGridControl1.PrimaryGrid.Columns.Add(LastOpenedHeader)
        SuperGridControl1.PrimaryGrid.Columns.Add(LastModifiedHeader)
        SuperGridControl1.PrimaryGrid.Columns.Add(CreatedHeader)
        SuperGridControl1.PrimaryGrid.Columns.Add(PathHeader)

        ' Sorts by last-opened date, newest first, so the most recent workbook is at the top after
        ' each repopulation.
        SuperGridControl1.PrimaryGrid.SetSort(LastOpenedHeader, SortDirection.Descending)
    End Sub

    Private Sub RowDoubleClicked(sender As Object, e As GridEventArgs) Handles SuperGridControl1.RowDoubleClick
        ' A double-click works from the active row rather than the selection, unlike the button
        ' handlers.
        If SuperGridControl1.PrimaryGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Dim row As GridRow = TryCast(SuperGridControl1.PrimaryGrid.ActiveRow, GridRow)
        If row IsNot Nothing Then
            Dim breakHeader As BreakFileHeader = TryCast(row.DataItem, BreakFileHeader)
            If breakHeader IsNot Nothing Then
                OpenBreak(breakHeader)
            End If
        End If
    End Sub

    Private Sub OpenBreak(ByVal breakHeader As BreakFileHeader)
        Dim fullpath As String = breakHeader.FullPath
        ' Entries can point to files that were moved or deleted after being recorded. The file is
        ' checked at open time, and only an existing path is passed on to WorkbookOpened handlers.
        If IO.File.Exists(fullpath) Then
            RaiseEvent WorkbookOpened(Me, New OpenWorkbookEventArgs(fullpath))
        Else
            MessageBox.Show(Me, My.Resources.UI_Strings.str_The_selected_file_doesn_exist, My.Resources.UI_Strings.str_File_Not_Found, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The Contains check means a header that is already gone from the list does not cause
            ' an error. Removing it from the BindingList drops the stale entry.
            If Me.RecentWorkbooks.Contains(breakHeader) Then
                Me.RecentWorkbooks.Remove(breakHeader)
            End If
            ' Saves the list so the removed entry does not come back from settings next time.
            SaveRecentCalculators()
        End If
    End Sub

    Private Sub SaveRecentCalculators()
        Try
            ' Save workbooks to settings file.
            Dim temporaryRecentWorkbooks As New List(Of BreakFileHeader)
            ' Copies the bound list into a plain List for the FileHeaderSavePackage constructor.
            temporaryRecentWorkbooks.AddRange(RecentWorkbooks)
            Dim jsonSettings = UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues()
            Dim jsondata As String = UUBase.Common.Serialization.JSONHelper.Serialize(Of DesignerBreakCalculatorDock.FileHeaderSavePackage)(New DesignerBreakCalculatorDock.FileHeaderSavePackage(temporaryRecentWorkbooks), jsonSettings)
            Me.GlobalSettings.RecentCalculators = jsondata
            Me.GlobalSettings.SaveRecentBreakCalculators()
        Catch ex As Exception When TypeOf ex Is Newtonsoft.Json.JsonSerializationException OrElse TypeOf ex Is Newtonsoft.Json.JsonWriterException
            MessageBox.Show(My.Resources.UI_Strings.str_Error_updating_recent_calculators)
        End Try
    End Sub

    Private m_recentWorkbooks As BindingList(Of BreakFileHeader)

    ''' <summary>
    ''' The text of this constant equals the name of the RecentWorkbooks property.
    ''' </summary>
    Public Const PI_RECENT_WORKBOOKS As String = "RecentWorkbooks"

End Class
