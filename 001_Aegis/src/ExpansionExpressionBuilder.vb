' A dialog that fits an exponential expansion-factor curve to (x, y) pairs entered in an input
' grid. It shows the fitted coefficients, the expression text, a chart and a per-hole preview
' table for the ring's holes. Every input edit runs UpdatePreviewGrid: it re-reads the points,
' refits from a starting guess of {1,1,1}, rounds the coefficients to three decimals, pushes them
' into each ExpansionColumns row and redraws the chart. Points are stored as comma-separated text
' files in the default expansion-factor folder. HasChangesMade tracks unsaved edits, and
' PromptSaveChanges guards switching files, starting a new file, importing and cancelling.
' Current_Expression_Builder_File keeps the file combo box selection in step, and
' ExpressionBuilderFile equality compares full paths.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports DevComponents.DotNetBar.Charts
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry

Partial Public Class ExpansionExpressionBuilder

    ''' <summary>
    ''' Points from the last read of the input grid or the last file loaded. GetPointsFromInput
    ''' compares each new read against this list to detect changes, and ExportFile writes this list
    ''' rather than the grid.
    ''' </summary>
    Private _Points As List(Of Point2)
    ''' <summary>
    ''' Fitted coefficients a, b, c. They start as three zeros so preview rows can index them before
    ''' any fit; each fit replaces the list, and the rows receive the new list through
    ''' UpdateVariables.
    ''' </summary>
    Private _ExpansionFactorVariables As List(Of Double)
    Private _ringEntity As RingEntity
    Private _holeTableItem As HoleTableItem
    ''' <summary>
    ''' One row per hole of the ring, bound to PreviewGrid. It stays empty and unbound when no ring
    ''' entity is given.
    ''' </summary>
    Private _tableRows As StromaBindingList(Of ExpansionColumns)
    ''' <summary>
    ''' Placeholder with an empty path that stands for new, unsaved work. CreateNewFile reuses this
    ''' one instance, so the combo box Contains check finds it and does not add it twice.
    ''' </summary>
    Private ReadOnly _newFile As ExpressionBuilderFile
    ''' <summary>
    ''' Backing field for HasChangesMade, which also enables or disables the Save button.
    ''' </summary>
    Private _changesMade As Boolean
    Private _currentExpressionBuilderFile As ExpressionBuilderFile

#Region "Constructor and Initialization"

    ''' <summary>
    ''' Without a hole table, the OK button never offers to append a column.
    ''' </summary>
    Public Sub New(ByVal globalsettings As GlobalSettings, ByVal ringEntity As RingEntity)
        Me.New(globalsettings, ringEntity, Nothing)
    End Sub

    ''' <summary>
    ''' Without a ring, the preview table has no rows and no data source.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings)
        Me.New(globalSettings, Nothing)
    End Sub

    ''' <summary>
    ''' The builder for the ring's holes; with a hole table, OK can append the expression as a
    ''' column of that table.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal ringEntity As RingEntity, ByVal holeTableItem As HoleTableItem)
        MyBase.New(globalSettings)
        InitializeComponent()
        _ringEntity = ringEntity
        _holeTableItem = holeTableItem
        _Points = New List(Of Point2)()
        ' Three zeros so that the preview rows built in InitializeGrids can read indexes 0 to 2
        ' before the first fit.
        _ExpansionFactorVariables = New List(Of Double) From {0, 0, 0}
        _newFile = New ExpressionBuilderFile(String.Empty)
        ' Must run after _ringEntity and _ExpansionFactorVariables are assigned, because the
        ' preview rows are built from both.
        InitializeGrids()
        LoadFileList()
        ' Runs after the grids exist, because it fills InputGrid and triggers a fit and chart
        ' redraw.
        CreateNewFile()
        AddHandler FormClosing, AddressOf ExpressionBuilderForm_FormClosing
    End Sub

    Private Sub InitializeGrids()

        With InputGrid
            ' Column 0 is read as x and column 1 as y when GetPointsFromInput builds Point2
            ' values.
            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Final_Vertical_Column_Length) With {.AutoSizeMode = ColumnAutoSizeMode.Fill})
            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Expansion_Factor) With {.AutoSizeMode = ColumnAutoSizeMode.Fill})

            ' Starts with the blank trailing row that OnPreviewChanged keeps at the end of the
            ' grid.
            .PrimaryGrid.Rows.Add(New GridRow(New Object(1) {}))

            .PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select
            .PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell
            .PrimaryGrid.RowHeaderWidth = 20
            .PrimaryGrid.AllowRowDelete = True

            .PreventNonNumericPaste = True
            AddHandler .GridControl.KeyDown, AddressOf .KeyDown_CopyPaste_Handler
            .AttachBasicCellContextMenu()

            Dim rowContextMenu As New CalteNor.BasicRowContextMenu()
            .RowContextMenu = rowContextMenu
            AddHandler rowContextMenu.ClearPressed, AddressOf .ContextMenu_ClearPressed
            AddHandler rowContextMenu.CopyPressed, AddressOf .ContextMenu_CopyPressed
            AddHandler rowContextMenu.PastePressed, AddressOf .ContextMenu_PastePressed
            AddHandler rowContextMenu.CutPressed, AddressOf .ContextMenu_CutPressed
            ' Moving rows only restores the blank trailing row; it does not refit.
            AddHandler rowContextMenu.MoveRowUp, Sub(sender As Object, e As EventArgs)
                                                     InputGrid.ContextMenu_MoveRowUp(sender, e)
                                                     OnPreviewChanged()
                                                 End Sub
            AddHandler rowContextMenu.MoveRowDown, Sub(sender As Object, e As EventArgs)
                                                       InputGrid.ContextMenu_MoveRowDown(sender, e)
                                                       OnPreviewChanged()
                                                   End Sub
            AddHandler rowContextMenu.InsertPressed, AddressOf .ContextMenu_InsertRow
            ' Deleting refits first and then ensures the blank trailing row.
            AddHandler rowContextMenu.DeletePressed, Sub(sender As Object, e As EventArgs)
                                                         InputGrid.ContextMenu_DeleteRow(sender, e)
                                                         UpdatePreviewGrid()
                                                         OnPreviewChanged()
                                                     End Sub
        End With

        'Output Grid. CTRL+C Only
        Dim valueRounding As New Rounding(Rounding.RoundingOptions.Nearest, 0.01)
        ' The preview grid is read-only and bound by DataPropertyName to ExpansionColumns; numeric
        ' columns display values rounded to the nearest 0.01.
        With PreviewGrid
            .PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Hole) With {.DataPropertyName = NameOf(ExpansionColumns.HoleName), .AutoSizeMode = ColumnAutoSizeMode.AllCells,
            .ReadOnly = True})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Angle) With {.DataPropertyName = NameOf(ExpansionColumns.Angle),
             .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Vertical_Column_Length) With {
                 .DataPropertyName = NameOf(ExpansionColumns.VerticalColumnLength), .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Expansion_Factor) With {
                 .DataPropertyName = NameOf(ExpansionColumns.ExpansionFactor), .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Gassed_Column_Length) With {
                 .DataPropertyName = NameOf(ExpansionColumns.GassedColumnLength), .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Ungassed_Column_Length) With {
                 .DataPropertyName = NameOf(ExpansionColumns.UngassedColumnLength), .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})

            .PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Delta) With {.DataPropertyName = NameOf(ExpansionColumns.Delta),
             .AutoSizeMode = ColumnAutoSizeMode.AllCells, .ReadOnly = True, .RoundingProvider = valueRounding})
        End With

        ' Every row receives the same initial coefficient list, so every row evaluates the zero
        ' coefficients until the first fit.
        _tableRows = New StromaBindingList(Of ExpansionColumns)
        If _ringEntity IsNot Nothing Then
            For Each currentHole As Hole In _ringEntity.Ring.Holes
                _tableRows.Add(New ExpansionColumns(currentHole, _ExpansionFactorVariables))
            Next currentHole
            PreviewGrid.PrimaryGrid.DataSource = _tableRows
        End If
    End Sub

#End Region

#Region "Getters Setters"

    Private Property HasChangesMade() As Boolean
        Get
            Return _changesMade
        End Get
        Set(ByVal value As Boolean)
            ' Returns early when the value is unchanged, which skips redundant Save button
            ' updates.
            If _changesMade = value Then
                Return
            End If
            _changesMade = value
            SaveButton.Enabled = _changesMade
        End Set
    End Property

    Private Property Current_Expression_Builder_File() As ExpressionBuilderFile
        Get
            Return _currentExpressionBuilderFile
        End Get
        Set(ByVal value As ExpressionBuilderFile)
            ' Uses the overloaded = on full paths, so a new instance with the current path keeps
            ' the existing instance and does nothing.
            If _currentExpressionBuilderFile = value Then
                Return
            End If
            ' The field is assigned before the combo selection changes. The SelectedIndexChanged
            ' handler then sees the selection equal to the current file and returns early.
            _currentExpressionBuilderFile = value
            If Not FileComboBox.Items.Contains(_currentExpressionBuilderFile) Then
                FileComboBox.Items.Add(_currentExpressionBuilderFile)
            End If
            If FileComboBox.SelectedItem IsNot _currentExpressionBuilderFile Then
                FileComboBox.SelectedItem = _currentExpressionBuilderFile
            End If
        End Set
    End Property

#End Region

#Region "Event Handlers"

#Region "Input Grid Event Handlers"

    ''' <summary>
    ''' Every cell edit refits and redraws, then makes sure a blank row remains at the end.
    ''' </summary>
    Private Sub InputGridCellValueChanged(a As Object, b As EventArgs) Handles InputGrid.CellValueChanged
        UpdatePreviewGrid()
        OnPreviewChanged()
    End Sub

    Private Sub InputGridSelectionChanged(a As Object, b As EventArgs) Handles InputGrid.SelectionChanged
        ' Remove is enabled when either whole rows or individual cells are selected.
        ButtonRemoveRow.Enabled = InputGrid.PrimaryGrid.SelectedRowCount > 0 OrElse InputGrid.PrimaryGrid.SelectedCellCount > 0
    End Sub

    Private Sub InputGridRowDeleted(a As Object, b As GridRowDeletedEventArgs) Handles InputGrid.RowDeleted
        UpdatePreviewGrid()
        OnPreviewChanged()
    End Sub

    Private Sub InputGridKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles InputGrid.KeyUp
        ' With only cells selected, Delete clears their contents. Deleting whole rows is left to
        ' the grid, and its RowDeleted handler refits.
        If e.KeyCode = Keys.Delete AndAlso InputGrid.PrimaryGrid.SelectedRowCount = 0 Then
            RemoveSelection()
        End If
    End Sub

#End Region

    Private Sub ExpressionTextbox_onCopy(ByVal sender As Object, ByVal e As EventArgs) Handles CopyButton.Click
        ' Nothing is placed on the clipboard when the expression text is empty.
        ExpressionTextbox.Focus()
        If String.IsNullOrEmpty(ExpressionTextbox.Text) Then
            Exit Sub
        End If
        My.Computer.Clipboard.SetText(ExpressionTextbox.Text)
    End Sub

#Region "Form Control Buttons"

    Private Sub bOKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' Set before saving so that the FormClosing handler, which prompts only on Cancel, skips
        ' the save prompt.
        DialogResult = DialogResult.OK
        SaveFile()

        ' Yes appends the expression as a hole table column, No closes without appending, and
        ' Cancel returns before Close is called.
        If _holeTableItem IsNot Nothing Then
            Select Case MessageBox.Show(Me, My.Resources.UI_Strings.str_Would_you_like_to_append_an_Ungassed,
                                        My.Resources.UI_Strings.str_Append_Column,
                                        MessageBoxButtons.YesNoCancel,
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case DialogResult.Yes
                    AppendColumnToHoleTableItem()
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    Private Sub ExpressionBuilderForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Unsaved changes are prompted only for a Cancel result. Choosing Cancel in that prompt
        ' keeps the form open.
        If DialogResult = DialogResult.Cancel Then
            If PromptSaveChanges() = DialogResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

#Region "Combo Box Events"

    Private Sub FileComboBoxSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FileComboBox.SelectedIndexChanged
        Dim selected_item As ExpressionBuilderFile = TryCast(FileComboBox.SelectedItem, ExpressionBuilderFile)
        ' A reselection of the current file is a no-op. This also absorbs the event raised when
        ' the property setter or the restore below changes the selection.
        If selected_item = Current_Expression_Builder_File Then
            Return
        End If
        ' If the user cancels the save prompt, the previous file is reselected; that re-entry hits
        ' the early return above.
        If PromptSaveChanges() = DialogResult.Cancel Then
            If FileComboBox.SelectedItem IsNot Current_Expression_Builder_File Then
                FileComboBox.SelectedItem = Current_Expression_Builder_File
            End If
            Return
        End If

        ' An item with a path is loaded from disk. The new-file placeholder, whose path is empty,
        ' or no selection starts an empty point set instead.
        If selected_item IsNot Nothing AndAlso Not String.IsNullOrEmpty(selected_item.FullPath) Then
            Current_Expression_Builder_File = selected_item
            LoadFile(selected_item.FullPath)
        Else
            CreateNewFile()
        End If
    End Sub

#End Region

    Private Sub NewButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles NewButton.Click
        If PromptSaveChanges() <> DialogResult.Cancel Then
            CreateNewFile()
        End If
    End Sub

#Region "Item Menu Events"

    Private Sub SaveButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        SaveFile()
    End Sub

    Private Sub ImportButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ImportButton.Click
        If PromptSaveChanges() = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim ExpressionfilePath As String = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Open1, "Csv files (*.csv)|*.csv", ProjectConstants.DefaultExpansionFactorFolderPath)

        ' Nothing is loaded when the dialog returns an empty path.
        If Not String.IsNullOrEmpty(ExpressionfilePath) Then
            LoadFile(ExpressionfilePath)
            ' Set after loading. An imported path not already listed is added to the combo box and
            ' selected.
            Current_Expression_Builder_File = New ExpressionBuilderFile(ExpressionfilePath)
        End If
    End Sub

    Private Sub ExportCsv(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click
        Dim defaultFileName As String

        ' Suggests the current file name, or a generic name for the unsaved placeholder.
        If Current_Expression_Builder_File IsNot Nothing AndAlso Not String.IsNullOrEmpty(Current_Expression_Builder_File.FileName) Then
            defaultFileName = Current_Expression_Builder_File.FileName
        Else
            defaultFileName = My.Resources.UI_Strings.str_Expansion_Constants
        End If

        Dim ExressionfilePath As String = Common.UserPrompts.SaveFileDialogPrompt(Me, String.Format(My.Resources.UI_Strings.str_Export_to_file,
                                                                               My.Resources.UI_Strings.str_Expansion_Constants), "Csv files (*.csv)|*.csv", defaultFileName, ProjectConstants.DefaultExpansionFactorFolderPath)

        ' ExportFile ignores an empty path, so cancelling the dialog writes nothing. Exporting
        ' changes neither the current file nor the unsaved-changes flag.
        ExportFile(ExressionfilePath)
    End Sub

#End Region

    Private Sub PasteButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonPasteInput.Click
        PasteInput()
    End Sub

    Private Sub CutButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCutInput.Click
        ' Cut is a copy followed by clearing the selected cells.
        CopyInput()
        RemoveSelection()
    End Sub

    Private Sub CopyButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCopyInput.Click
        CopyInput()
    End Sub

    Private Sub ClearSelectionClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClearSelection.Click
        RemoveSelection()
    End Sub

    Private Sub RemoveButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveRow.Click
        InputGrid.RemoveSelectedRows()
        ' Here the blank trailing row is restored before the refit, unlike the cell-edit path.
        OnPreviewChanged()
        UpdatePreviewGrid()
    End Sub

#End Region

    ''' <summary>
    ''' The angle is in radians. The charge length is projected onto the vertical, x =
    ''' length·cos(angle), and the fitted function is evaluated at x with a, b, c; for example,
    ''' length 10 at π/3 gives x = 5.
    ''' </summary>
    Public Shared Function calculateExpansionFactor(ByVal charge_length As Double, ByVal angle As Double, ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double
        Dim x As Double = charge_length * Math.Cos(angle)
        Return NumericalMethods.FittableFunctions.ExponentialFunc(x, {a, b, c})
    End Function

#Region "Preview Grid"

    ''' <summary>
    ''' Makes sure the input grid always ends with an empty row.
    ''' </summary>
    Private Sub OnPreviewChanged()
        Dim isEmptyRow As Boolean = True
        Dim lastRow As GridRow = Nothing

        ' Walks back from the end to find the last row not flagged IsDeleted, since deleted rows
        ' can remain in the collection.
        For i As Integer = InputGrid.PrimaryGrid.Rows.Count - 1 To 0 Step -1
            Dim row As GridRow = CType(InputGrid.PrimaryGrid.Rows(i), GridRow)
            If Not row.IsDeleted Then
                lastRow = row
                Exit For
            End If
        Next

        ' A grid with no live rows counts as non-empty, so a blank row is added.
        If lastRow Is Nothing Then
            isEmptyRow = False
        Else
            ' Any non-null cell makes the row non-empty. For example, (5, Nothing) gets a new
            ' blank row after it, while (Nothing, Nothing) does not, so repeated calls never stack
            ' blank rows.
            For Each cell As GridCell In lastRow.Cells
                If cell.Value IsNot Nothing Then
                    isEmptyRow = False
                End If
            Next cell
        End If

        If Not isEmptyRow Then
            InputGrid.PrimaryGrid.Rows.Add(New GridRow(New Object(1) {}))
        End If
    End Sub

    ''' <summary>
    ''' Calculates the best fit parameters for the points in the input grid and updates the preview.
    ''' </summary>
    Private Sub UpdatePreviewGrid()
        ' Reading the points also sets HasChangesMade when they differ from the previous _Points.
        _Points = GetPointsFromInput()

        Dim initialParams As Double() = {1, 1, 1}

        ' Fits the exponential function to the points, using its partial derivatives and starting
        ' from {1,1,1}.
        Dim bestfit_engine As New NumericalMethods.BestFit(AddressOf NumericalMethods.FittableFunctions.ExponentialFunc, _Points.ToArray(),
                                                           initialParams, AddressOf NumericalMethods.FittableFunctions.ExponentialPartialDerivativeFunc)
        _ExpansionFactorVariables = bestfit_engine.Fit()
        bestfit_engine.ComputeMeanPercentError()
        ' The preview rows, text boxes, expression and chart all use the rounded values; for
        ' example, 0.12345 becomes 0.123.
        For nn As Integer = 0 To _ExpansionFactorVariables.Count - 1
            _ExpansionFactorVariables(nn) = Math.Round(_ExpansionFactorVariables(nn), 3)
        Next

        ' Each row receives the new list and raises PropertyChanged for ExpansionFactor and
        ' UngassedColumnLength, so the bound grid refreshes those cells.
        For Each row As ExpansionColumns In _tableRows
            row.UpdateVariables(_ExpansionFactorVariables)
        Next

        aTextBox.Text = _ExpansionFactorVariables(0).ToString()
        bTextbox.Text = _ExpansionFactorVariables(1).ToString()
        cTextbox.Text = _ExpansionFactorVariables(2).ToString()
        ' This text is what Copy places on the clipboard and what OK appends as a hole table
        ' formula.
        ExpressionTextbox.Text = String.Format(My.Resources.UI_Strings.ExpansionExpression, _ExpansionFactorVariables(0), _ExpansionFactorVariables(1), _ExpansionFactorVariables(2))

        UpdatePreviewFromExpression()
    End Sub

    ''' <summary>
    ''' Plots the input points and the fitted expansion factor function.
    ''' </summary>
    ''' <remarks>This function uses the values of A, B and C defined in _ExpansionFactorVariables collection.</remarks>
    Private Sub UpdatePreviewFromExpression()
        ' Assumes the chart's first container is an XY chart.
        Dim chart_xy As ChartXy = CType(ChartControl1.ChartPanel.ChartContainers(0), ChartXy)
        Dim xMax As Double = Double.NegativeInfinity
        Dim xMin As Double = Double.PositiveInfinity
        Dim yMax As Double = 0

        'The x,y values for the original data
        Dim DataPointSeries As ChartSeries = New ChartSeries(My.Resources.UI_Strings.str_Points, SeriesType.Point)
        DataPointSeries.ChartSeriesVisualStyle.MarkerVisualStyle.Type = PointMarkerType.Polygon

        ' The data points also set the x range over which the fitted curve is sampled.
        For Each dataPoint As Point2 In _Points
            DataPointSeries.SeriesPoints.Add(New SeriesPoint(dataPoint.x, dataPoint.y))
            xMax = Math.Max(dataPoint.x, xMax)
            xMin = Math.Min(dataPoint.x, xMin)
            yMax = Math.Max(dataPoint.y, yMax)
        Next

        'The x,y Values for the fit points
        Dim A_FitSeries As New ChartSeries(My.Resources.UI_Strings.str_Fit_Line, SeriesType.Line)

        ' Samples the curve in 50 steps across the data's x range. For x from 2 to 12 the step is
        ' 0.2. When every point shares one x, the step is 1 and the curve spans x to x+1.
        Dim stepX As Double = If(xMin = xMax, 1.0, (xMax - xMin) / 50)
        ' The upper bound is extended by one step so the last sample reaches xMax despite
        ' floating-point accumulation.
        For xi As Double = xMin To xMax + stepX Step stepX
            Dim yVal As Double = NumericalMethods.FittableFunctions.ExponentialFunc(xi, _ExpansionFactorVariables.ToArray())
            A_FitSeries.SeriesPoints.Add(New SeriesPoint(xi, yVal))
            yMax = Math.Max(yVal, yMax)
        Next xi

        ' Both series are rebuilt on every call, replacing the previous plot.
        chart_xy.ChartSeries.Clear()
        chart_xy.ChartSeries.Add(DataPointSeries)
        chart_xy.ChartSeries.Add(A_FitSeries)
    End Sub

#End Region

#Region "Input Grid"

    Private Sub SetGridToInput(points As List(Of Point2))
        ' Replaces every input row with the given points, then adds the blank trailing row and
        ' refits.
        InputGrid.PrimaryGrid.Rows.Clear()

        For Each dataPoint As Point2 In points
            InputGrid.PrimaryGrid.Rows.Add(New GridRow(dataPoint.x, dataPoint.y))
        Next dataPoint
        OnPreviewChanged()
        UpdatePreviewGrid()
    End Sub

    Private Function GetPointsFromInput() As List(Of Point2)
        Dim points As New List(Of Point2)

        For Each row As GridRow In InputGrid.PrimaryGrid.Rows
            ' Skips deleted rows and rows missing either cell.
            If row.IsDeleted _
                Or row.Cells(0) Is Nothing _
                Or row.Cells(1) Is Nothing Then
                Continue For
            End If
            ' Rows with an empty x or y, including the blank trailing row, contribute no point.
            ' Values are converted with CDbl.
            If row.Cells(0).Value IsNot Nothing And row.Cells(1).Value IsNot Nothing Then
                points.Add(New Point2(CDbl(row.Cells(0).Value), CDbl(row.Cells(1).Value)))
            End If
        Next

        ' Order-sensitive comparison: [(1,2),(3,4)] against a previous [(3,4),(1,2)] counts as a
        ' change. This method only ever sets the flag; it never clears it.
        If points.Count <> Me._Points.Count Then
            HasChangesMade = True
        Else
            For nn As Integer = 0 To Math.Min(points.Count, _Points.Count) - 1
                If points(nn) <> _Points(nn) Then
                    HasChangesMade = True
                    Exit For
                End If
            Next
        End If
        Return points
    End Function

    Private Sub CopyInput()
        ' Copies the selected cells as tab-separated text.
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(InputGrid.PrimaryGrid, ControlChars.Tab)
    End Sub

    Private Sub PasteInput()
        InputGrid.PasteItemsIntoSelectedCells(InputGrid.PreventNonNumericPaste, False, False)
    End Sub

    Private Sub RemoveSelection()
        InputGrid.DeleteSelectedItems()
    End Sub

#End Region

#Region "Files"

    Private Sub CreateNewFile()
        ' The placeholder has an empty path, so a later save asks for a file name.
        Current_Expression_Builder_File = _newFile
        _Points = New List(Of Point2)()
        ' Cleared before SetGridToInput. Its refit then compares an empty grid against the fresh
        ' empty list and does not flag a change.
        HasChangesMade = False
        SetGridToInput(_Points)
    End Sub

    Private Sub AppendColumnToHoleTableItem()
        If _holeTableItem Is Nothing Then
            Return
        End If
        ' Adds a custom-formula column holding the current expression text, with a header built
        ' from a resource string and a line break.
        _holeTableItem.Columns.Add(New PerHoleTableHeader() With {.ColumnValue = PerHoleTableHeader.TableField.CustomFormula,
                                   .CustomFormula = ExpressionTextbox.Text,
                                   .HeaderText = String.Format(My.Resources.UI_Strings.str_Ungassed_Column_Length1, Environment.NewLine)})
    End Sub

    Private Sub LoadFileList()
        ' Creates the folder if it is missing, then lists only files without an extension.
        For Each file As FileInfo In Directory.CreateDirectory(ProjectConstants.DefaultExpansionFactorFolderPath).GetFiles()
            If file.Extension = "" Then
                FileComboBox.Items.Add(New ExpressionBuilderFile(file.FullName))
            End If
        Next
    End Sub

    Private Sub LoadFile(ByVal path As String)
        If String.IsNullOrEmpty(path) Then
            Return
        End If

        ' Opening errors, such as a missing file, are not caught in this method.
        Using stream As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
            Using sr As StreamReader = New StreamReader(stream)
                ' The existing list is cleared in place and refilled with the file's points.
                _Points.Clear()

                Do While Not sr.EndOfStream
                    Dim temp As String = sr.ReadLine()
                    ' Skips blank lines and lines starting with '#', such as the header ExportFile
                    ' writes.
                    If temp.Length = 0 OrElse temp.First = "#"c Then
                        Continue Do
                    End If
                    ' A line must split into exactly two fields that both parse as Double in the
                    ' current culture; "1.5,2" gives (1.5, 2), while "1,2,3" or a non-numeric
                    ' field is silently dropped.
                    Dim segments As String() = temp.Split(New Char() {","c})
                    Dim xVal As Double, yVal As Double
                    If segments.Length = 2 AndAlso Double.TryParse(segments(0), xVal) _
                        AndAlso Double.TryParse(segments(1), yVal) Then
                        _Points.Add(New Point2(xVal, yVal))
                    End If
                Loop
            End Using
            ' Fills the grid and refits. The flag is cleared afterwards because loading a file is
            ' not an edit.
            SetGridToInput(_Points)
            HasChangesMade = False
        End Using
    End Sub

    Private Sub ExportFile(ByVal filePath As String)
        If String.IsNullOrEmpty(filePath) Then
            Return
        End If

        ' UTC timestamp written with the invariant culture, so its format does not depend on the
        ' machine's locale.
        Dim _time As String = Date.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffZ", CultureInfo.InvariantCulture)
        ' FileMode.Create overwrites any existing file at this path.
        Using stream As FileStream = New FileStream(filePath, FileMode.Create, FileAccess.Write)
            Using sw As StreamWriter = New StreamWriter(stream)
                ' The header lines start with '#', so LoadFile skips them when reading the file
                ' back.
                sw.WriteLine("#Aegis Exponential Decay File Format v1.0")
                sw.WriteLine("#Date of Creation")
                sw.WriteLine(String.Format("#{0}", _time))

                ' Writes _Points, which holds the grid's contents as of the last refit.
                For Each dataPoint As Point2 In _Points
                    sw.WriteLine("{0},{1}", dataPoint.x, dataPoint.y)
                Next

                sw.Flush()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Asks the user whether the changes made to the current file should be saved.
    ''' </summary>
    ''' <returns>DialogResult.Cancel - if the user wants to cancel "leaving" this file selection. DialogResult.No - if the user does not want to save. DialogResult.Yes - if 
    ''' the user has saved the changes made to the current file.</returns>
    Private Function PromptSaveChanges() As DialogResult
        ' With no unsaved changes, no dialog is shown and No lets the caller proceed.
        If Not HasChangesMade Then
            Return DialogResult.No
        End If

        Dim result As DialogResult = MessageBox.Show(Me,
                                    My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to3,
                                        My.Resources.UI_Strings.str_Save_Changes, MessageBoxButtons.YesNoCancel,
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If result = DialogResult.Yes Then
            ' Yes saves before returning, which can itself open a save dialog for an unsaved new
            ' file.
            SaveFile()
        End If
        Return result
    End Function

    Private Sub SaveFile()
        Dim ExpressionfilePath As String

        ' The new-file placeholder has no path, so the user is asked for one; otherwise the
        ' existing file is overwritten.
        If Current_Expression_Builder_File Is Nothing OrElse String.IsNullOrEmpty(Current_Expression_Builder_File.FullPath) Then
            ExpressionfilePath = Common.UserPrompts.SaveFileDialogPrompt(Me,
                                                                  String.Format(My.Resources.UI_Strings.str_Export_to_file, My.Resources.UI_Strings.str_Expansion_Constants),
                                                                  "Csv files (*.csv)|*.csv", My.Resources.UI_Strings.str_Expansion_Constants, ProjectConstants.DefaultExpansionFactorFolderPath)
        Else
            ExpressionfilePath = Current_Expression_Builder_File.FullPath
        End If

        ' Cleared before writing, so the Save button is disabled as soon as saving starts.
        HasChangesMade = False
        ExportFile(ExpressionfilePath)
        ' When the path matches the current file, the setter keeps the existing instance. A
        ' different path is added to the combo box and selected.
        Current_Expression_Builder_File = New ExpressionBuilderFile(ExpressionfilePath)
    End Sub

#End Region

#Region "Help"

    Private Sub ExpansionExpressionBuilderHelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPANSION_FACTOR_EXPRESSION_BUILDER_WINDOW)
    End Sub

#End Region

    Private Sub InputGridCellValueChanged(a As Object, b As GridCellValueChangedEventArgs) Handles InputGrid.CellValueChanged
    End Sub

    Private Sub InputGridSelectionChanged(a As Object, b As GridEventArgs) Handles InputGrid.SelectionChanged
    End Sub

#Region "Nested Types"

    ''' <summary>
    ''' A preview row for one hole. Every value is computed on read from the hole and the current
    ''' coefficient list, so replacing the list is enough to change the results.
    ''' </summary>
    Private Class ExpansionColumns
        Implements INotifyPropertyChangedNotification

        Private _hole As Hole
        Private _variables As List(Of Double)

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChangedNotification.PropertyChanged
        Public Event PropertyChanging As INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements INotifyPropertyChangedNotification.PropertyChanging

        ''' <summary>
        ''' These names match the property names and are used as PropertyChanged keys.
        ''' </summary>
        Public Const HoleNameProperty As String = "HoleName"
        Public Const AngleProperty As String = "Angle"
        Public Const VerticalColumnLengthProperty As String = "VerticalColumnLength"
        Public Const ExpansionFactorProperty As String = "ExpansionFactor"
        Public Const GassedColumnLengthProperty As String = "GassedColumnLength"
        Public Const UngassedColumnLengthProperty As String = "UngassedColumnLength"
        Public Const DeltaProperty As String = "Delta"

        Public Sub New(ByVal hole As Hole, ByVal variables As List(Of Double))
            _hole = hole
            _variables = variables
        End Sub

        ''' <summary>
        ''' Only ExpansionFactor and UngassedColumnLength are announced, because they are the values
        ''' that depend on the coefficients directly.
        ''' </summary>
        Public Sub UpdateVariables(ByVal variables As List(Of Double))
            _variables = variables
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(ExpansionFactorProperty))
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(UngassedColumnLengthProperty))
        End Sub

        Public ReadOnly Property HoleName As String
            Get
                Return _hole.Id
            End Get
        End Property

        Public ReadOnly Property Angle As Double
            Get
                ' Converts the hole's angle from vertical from radians to degrees; for example,
                ' π/6 becomes 30.
                Return _hole.CalculateAngleFromVertical() * 180 / Math.PI
            End Get
        End Property

        Public ReadOnly Property VerticalColumnLength As Double
            Get
                Dim cosAngle As Double = Math.Cos(_hole.CalculateAngleFromVertical())
                ' Multiplies the gassed length by cos(angle); 10 at 60° gives 5. When the cosine
                ' rounds to 0 at five decimals, as for a horizontal hole, a factor of 1 is used so
                ' the length does not collapse to zero.
                Return If(Math.Round(cosAngle, 5) <> 0, cosAngle, 1.0) * GassedColumnLength
            End Get
        End Property

        Public ReadOnly Property ExpansionFactor As Double
            Get
                ' Evaluates the fit at gassed length·cos(angle) without the horizontal guard used
                ' by VerticalColumnLength. The list needs at least three entries.
                Return calculateExpansionFactor(GassedColumnLength, _hole.CalculateAngleFromVertical(), _variables(0), _variables(1), _variables(2))
            End Get
        End Property

        Public ReadOnly Property GassedColumnLength As Double
            Get
                ' Uses the length of the hole's first charge, or 0 when the hole has no charges.
                If _hole.Charges IsNot Nothing AndAlso _hole.Charges.Count > 0 Then
                    Return _hole.Charges(0).length
                End If
                Return 0
            End Get
        End Property

        Public ReadOnly Property UngassedColumnLength As Double
            Get
                ' For example, a vertical length of 5 with a factor of 1.2 gives 6.
                Return VerticalColumnLength * ExpansionFactor
            End Get
        End Property

        Public ReadOnly Property Delta As Double
            Get
                ' Positive when the ungassed length exceeds the gassed one; 6 against 10 gives -4.
                Return UngassedColumnLength - GassedColumnLength
            End Get
        End Property
    End Class

    Partial Private Class ExpressionBuilderFile
        Private _name As String
        Private _fullPath As String

        ''' <summary>
        ''' Wraps a path; an empty path marks the new, unsaved placeholder.
        ''' </summary>
        Public Sub New(ByVal fullPath As String)
            _fullPath = fullPath
            _name = Path.GetFileName(fullPath)
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return Path.GetFileName(_fullPath)
            End Get
        End Property

        Public ReadOnly Property FullPath As String
            Get
                Return _fullPath
            End Get
        End Property

        ''' <summary>
        ''' The combo box displays the file name, so the placeholder appears as an empty entry.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return FileName
        End Function

        ''' <summary>
        ''' Two Nothing values are equal and a single Nothing is unequal. Otherwise files are equal
        ''' exactly when their full path strings match.
        ''' </summary>
        Public Shared Operator =(ByVal a As ExpressionBuilderFile, ByVal b As ExpressionBuilderFile) As Boolean
            If a Is Nothing AndAlso b IsNot Nothing Then
                Return False
            End If
            If a IsNot Nothing AndAlso b Is Nothing Then
                Return False
            End If
            If a Is Nothing AndAlso b Is Nothing Then
                Return True
            End If
            Return a.FullPath = b.FullPath
        End Operator

        Public Shared Operator <>(ByVal a As ExpressionBuilderFile, ByVal b As ExpressionBuilderFile) As Boolean
            Return Not (a = b)
        End Operator
    End Class

#End Region

End Class
