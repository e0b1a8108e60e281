' Lets the user edit a list of circles by radius, line style and visibility. The first entry in
' the list is a separate "actual" circle with a NaN radius. SetUpCircles places that circle ahead
' of the caller's circles in an observable list and binds the list to the grid. The add and delete
' buttons change that list and raise CircleListUpdated, and so does any property change on an
' element. BuildCircleList hands back clones of only the user circles, while GetActualCircleStyle
' returns the actual circle itself. InitializeControls creates the radius column, so it must run
' before NullRadiusString or DisplayBaseUnits is used.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ObjectStyles

Public Class CircleSettingsGrid
    Inherits SettingsGrid
    Private gcc_radius As GridColumnDoubleWithUnits
    Private gc_style As GridColumn
    Private gc_show As GridColumn
    ''' <summary>
    ''' Serves as the grid's data source and is the list that add, delete and BuildCircleList work
    ''' on; it stays Nothing until SetUpCircles runs.
    ''' </summary>
    Private m_circle_list As ObservableCollectionWithElementPropertyChanged(Of CircleSettings)
    ''' <summary>
    ''' Recognised by reference, not by value, in BuildCircleList and UpdateButtons.
    ''' </summary>
    Private m_actual_circle As CircleSettings

    Public Event CircleListUpdated(sender As Object, e As EventArgs)

    Protected Overrides Sub InitializeControls()
        MyBase.InitializeControls()

        ' We now add the columns to the GridControl
        gcc_radius = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Radius) With {.DataPropertyName = "Radius"}
        ' Values are stored in metres; DisplayBaseUnits only changes the unit shown, switching
        ' between metres and feet.
        gcc_radius.UnitConverter = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_m)
        gcc_radius.DefaultMetricUnit = LengthConverter.IDX_m
        gcc_radius.DefaultImperialUnit = LengthConverter.IDX_ft
        gcc_radius.AutoSizeMode = ColumnAutoSizeMode.Fill
        gcc_radius.FillWeight = 100
        gcc_radius.NullString = My.Resources.UI_Strings.str_Actual_Spacing
        gc_style = New GridColumn(My.Resources.UI_Strings.str_Style) With {.DataPropertyName = "LineStyle", .EditorType = GetType(CustomLineStylePickerButton), .AutoSizeMode = ColumnAutoSizeMode.AllCells}
        DirectCast(gc_style.EditControl, CustomLineStylePickerButton).Dock = DockStyle.Fill
        gc_show = New GridColumn(My.Resources.UI_Strings.str_Show1) With {.DataPropertyName = "Show", .EditorType = GetType(GridCheckBoxXEditControl), .AutoSizeMode = ColumnAutoSizeMode.Fill, .FillWeight = 100}
        ' Add the three columns to the grid
        SuperGridControl1.PrimaryGrid.Columns.Add(gcc_radius)
        SuperGridControl1.PrimaryGrid.Columns.Add(gc_style)
        SuperGridControl1.PrimaryGrid.Columns.Add(gc_show)
        ' Clears any earlier sort so that the radius column is the only sort key.
        SuperGridControl1.PrimaryGrid.SortColumns.Clear()
        SuperGridControl1.PrimaryGrid.SortColumns.Add(gcc_radius)
        gcc_radius.SortDirection = SortDirection.Ascending

        ' Event management
        AddHandler SuperGridControl1.DataBindingComplete, AddressOf OnDataBindingComplete
    End Sub

    <Category("Appearance"), Localizable(True), Browsable(True)>
    Public Property NullRadiusString As String
        Get
            Return gcc_radius.NullString
        End Get
        Set(value As String)
            gcc_radius.NullString = value
        End Set
    End Property

    Public Sub SetUpCircles(circleSettings As List(Of CircleSettings), actual_circle_line_style As LineStyle2, actual_circle_enabled As Boolean)
        m_circle_list = New ObservableCollectionWithElementPropertyChanged(Of CircleSettings)
        ' The circle is built from a clone of the given line style rather than the instance that
        ' was passed in.
        m_actual_circle = New CircleSettings(Double.NaN, actual_circle_line_style.Clone(), actual_circle_enabled)
        m_circle_list.Add(m_actual_circle)
        If circleSettings IsNot Nothing Then
            m_circle_list.AddRange(circleSettings)
        End If

        ' Each call creates a new collection, so the handler is attached to that collection only.
        AddHandler m_circle_list.ElementPropertyChanged, AddressOf OnCirclePropertyChanged

        Me.SuperGridControl1.PrimaryGrid.DataSource = m_circle_list
        Me.SuperGridControl1.Refresh()
    End Sub

    Public Function BuildCircleList() As List(Of CircleSettings)
        If Me.m_circle_list Is Nothing Then
            Return New List(Of CircleSettings)
        End If
        Dim results As New List(Of CircleSettings)
        For Each cs In Me.m_circle_list
            If cs Is m_actual_circle Then
                Continue For
            End If

            ' Clones are returned, so changes the caller makes to the result do not touch the
            ' objects bound to the grid.
            results.Add(cs.Clone)
        Next

        Return results
    End Function

    Public Function GetActualCircleStyle() As CircleSettings
        Return m_actual_circle
    End Function

    Private Sub OnCirclePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent CircleListUpdated(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Does nothing until SetUpCircles has supplied a list.
    ''' </summary>
    Private Sub OnAdd(sender As Object, e As EventArgs) Handles btn_addRow.Click
        If Me.m_circle_list IsNot Nothing Then
            m_circle_list.Add(New CircleSettings())
            Me.SuperGridControl1.PrimaryGrid.DataSource = m_circle_list
            Me.SuperGridControl1.Refresh()
            ' Send ahead the event that the list has been updated
            RaiseEvent CircleListUpdated(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' The circles are first collected from the selection and removed afterwards, so the list is
    ''' not changed while the selected rows are being enumerated.
    ''' </summary>
    Private Sub OnDelete(sender As Object, e As EventArgs) Handles btn_removeRow.Click
        ' Get the selected rows
        Dim elements = Me.SuperGridControl1.PrimaryGrid.SelectedRows
        ' Get a list of selected circles
        Dim circleList As New List(Of CircleSettings)
        For Each row In elements
            Dim circleSettings = TryCast(DirectCast(row, GridRow).DataItem, CircleSettings)
            ' Any row without a CircleSettings data item is skipped.
            If circleSettings Is Nothing Then
                Continue For
            End If

            circleList.Add(circleSettings)
        Next

        For Each cs In circleList
            m_circle_list.Remove(cs)
        Next
        Me.SuperGridControl1.PrimaryGrid.DataSource = m_circle_list
        Me.SuperGridControl1.Refresh()

        ' Send ahead the event that the list has been updated
        RaiseEvent CircleListUpdated(Me, New EventArgs)
    End Sub

    Private Sub UpdateButtons() Handles SuperGridControl1.SelectionChanged
        ' If the actual circle and two other rows are selected, this is True, so the remove button
        ' is disabled even though the selection is not empty.
        Dim hasActualCircleSelected = Me.SuperGridControl1.GetSelectedRows().Where(Function(x) DirectCast(x, GridRow).DataItem Is m_actual_circle).Count > 0
        ' The button is enabled only when at least one row is selected and none of the selected
        ' rows is the actual circle.
        btn_removeRow.Enabled = Me.SuperGridControl1.GetSelectedRows().Count > 0 AndAlso Not hasActualCircleSelected
    End Sub

    Private m_displayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return m_displayBaseUnits
        End Get
        Set(value As Boolean)
            m_displayBaseUnits = value
            Dim grid_column As GridColumnDecimalWithUnits = Me.gcc_radius
            ' True shows the radius in the default metric unit (metres), and False shows it in the
            ' default imperial unit (feet).
            grid_column.DisplayUnit = If(m_displayBaseUnits, grid_column.DefaultMetricUnit, grid_column.DefaultImperialUnit)
        End Set
    End Property

    ''' <summary>
    ''' Cell (0, 0) is the radius cell of the first grid row, and it is made read-only every time
    ''' binding completes.
    ''' </summary>
    Private Sub OnDataBindingComplete()
        ' The first line is disabled for editing
        SuperGridControl1.PrimaryGrid.GetCell(0, 0).ReadOnly = True
    End Sub
End Class
