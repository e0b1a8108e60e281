' Shows a list of explosive charge diameters in an editable grid and shades each row by whether
' its data is usable. Callers bind a list through UpdateGrid. When binding finishes, the grid
' subscribes to that list's ListChanged event. Cell edits, list changes and binding completion all
' call UpdateEnabledCells, which recolours every row. The calculate-button event is passed on to
' outside listeners with the grid as its sender.
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports System.ComponentModel

Partial Public Class ChargeDiametersGrid
    Inherits UnitSelectorColumnGrid

    Private _diameters As BindingList(Of ExplosiveChargeDiameter)
    ''' <summary>
    ''' Holds the list that currently has the ListChanged handler attached, which can differ from
    ''' _diameters after a new UpdateGrid call but before binding completes.
    ''' </summary>
    Private _handledDiameters As BindingList(Of ExplosiveChargeDiameter)
    Private _colDiameter As CalteNor.StromaSuperGrid.Columns.ColumnDouble
    Private _colVOD As CalteNor.StromaSuperGrid.Columns.ColumnDouble
    Private _buttonColumn As CalculateButtonColumn
    Private _showButtonColumn As Boolean
    Private _lengthConv As LengthConverter
    Private _velocityConv As VelocityConverter

    ''' <summary>
    ''' The setter reads _buttonColumn, so the column must exist before this property is set.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowButtonColumn() As Boolean
        Get
            Return _showButtonColumn
        End Get
        Set(ByVal value As Boolean)
            _showButtonColumn = value
            If _showButtonColumn Then
                _buttonColumn.Visible = True
            Else
                _buttonColumn.Visible = False
            End If
        End Set
    End Property
    Public ReadOnly Property LengthConverter() As LengthConverter
        Get
            Return _lengthConv
        End Get
    End Property
    Public ReadOnly Property VelocityConverter() As VelocityConverter
        Get
            Return _velocityConv
        End Get
    End Property
    Public ReadOnly Property LengthUnitString() As String
        Get
            If (_colDiameter IsNot Nothing) Then
                Return _colDiameter.DisplayUnitString
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Public ReadOnly Property VelocityUnitString() As String
        Get
            If (_colVOD IsNot Nothing) Then
                Return _colVOD.DisplayUnitString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property VODColumn() As CalteNor.StromaSuperGrid.Columns.ColumnDouble
        Get
            Return _colVOD
        End Get
    End Property



    Public Sub ClearSelectedChargeDiameters()

        ' Only ColumnDouble cells are set to zero, so other column types in the row keep their
        ' values. A zeroed row is below the 0.001 limit, so UpdateEnabledCells colours it as an
        ' error on its next pass.
        For Each row As DevComponents.DotNetBar.SuperGrid.GridRow In PrimaryGrid.SelectedRows
            For Each cell As DevComponents.DotNetBar.SuperGrid.GridCell In row.Cells
                If TypeOf (cell.GridColumn) Is CalteNor.StromaSuperGrid.Columns.ColumnDouble Then
                    cell.Value = 0
                End If
            Next
        Next
    End Sub
    Sub UpdateGrid(ByVal diameters As List(Of ExplosiveChargeDiameter))
        ' BindingList wraps the list it is given rather than copying it, so edits made in the grid
        ' also change the caller's list.
        _diameters = New BindingList(Of ExplosiveChargeDiameter)(diameters)
        PrimaryGrid.DataSource = _diameters

    End Sub
    ''' <summary>
    ''' Keeps the caller's own BindingList, so items the caller adds or removes through it raise
    ''' ListChanged here once binding completes.
    ''' </summary>
    Sub UpdateGrid(ByVal diameters As BindingList(Of ExplosiveChargeDiameter))
        _diameters = diameters
        PrimaryGrid.DataSource = _diameters
    End Sub
    Private Sub ChargeDensityGrid_CellValueChanged(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridCellValueChangedEventArgs) Handles MyBase.CellValueChanged
        UpdateEnabledCells()

    End Sub

    ''' <summary>
    ''' Runs over every row on each call, so each row's styling is rebuilt from its current data and
    ''' never depends on earlier calls.
    ''' </summary>
    Private Sub UpdateEnabledCells()
        For Each row As DevComponents.DotNetBar.SuperGrid.GridRow In PrimaryGrid.Rows
            Dim surveyedConnection As ExplosiveChargeDiameter = TryCast(row.DataItem, ExplosiveChargeDiameter)
            If surveyedConnection IsNot Nothing Then

                Dim cell As DevComponents.DotNetBar.SuperGrid.GridCell = row.GetCell(_colVOD.ColumnIndex)
                ' A velocity data set with two or more values makes the VOD cell read-only and
                ' shaded. With one value or none, the cell stays editable.
                If surveyedConnection.DetonationVelocityDataSet.DataValues.Count > 1 Then
                    cell.ReadOnly = True
                    cell.CellStyles.Default.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background(CalteNor.StromaGrid.GetRowReadOnlyColor(row.FullIndex, False))
                Else
                    cell.ReadOnly = False
                    cell.CellStyles.Default.Background = Nothing
                End If

                ' The limit is applied to the raw stored numbers. For example, a diameter of
                ' 0.0005 with any velocity colours the whole row as an error, while 0.001 for both
                ' leaves it plain.
                If surveyedConnection.DetonationVelocity < 0.001 OrElse surveyedConnection.ChargeDiameter < 0.001 Then

                    row.CellStyles.Default.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background(CalteNor.StromaGrid.GetRowErrorColor(row.FullIndex, False))

                Else

                    row.CellStyles.Default.Background = Nothing

                End If

            End If
        Next
    End Sub

    Private Sub ChargeDensitiesGrid_PrimaryGridDataBindingComplete(sender As Object, e As EventArgs) Handles Me.DataBindingComplete
        UpdateEnabledCells()
        ' The handler is removed from the old list before it is added to the new one, so a
        ' replaced list no longer triggers refreshes. If binding completes again for the same
        ' list, the handler is removed and added once more, so it is never attached twice.
        If _handledDiameters IsNot Nothing Then
            RemoveHandler _handledDiameters.ListChanged, AddressOf _diameters_ListChanged
        End If
        _handledDiameters = _diameters
        AddHandler _diameters.ListChanged, AddressOf _diameters_ListChanged
    End Sub

    Private Sub _diameters_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
        UpdateEnabledCells()
    End Sub

    Public Event CalculateButtonPressed(sender As Object, e As ColumnButtonPressedEventArgs)

    ''' <summary>
    ''' Raises the event with the grid itself as sender, in place of the inner column, so outside
    ''' listeners receive this control.
    ''' </summary>
    Private Sub OnCalculateButtonPressed(sender As Object, e As ColumnButtonPressedEventArgs)
        RaiseEvent CalculateButtonPressed(Me, e)
    End Sub

    Partial Public Class ColumnButtonPressedEventArgs
        Inherits EventArgs
        Public Property ButtonCell() As DevComponents.DotNetBar.SuperGrid.GridCell

        Public Sub New(buttonCell As DevComponents.DotNetBar.SuperGrid.GridCell)
            Me.ButtonCell = buttonCell
        End Sub
    End Class

    Private Class CalculateButtonXEditControl
        Inherits DevComponents.DotNetBar.SuperGrid.GridButtonXEditControl

        ''' <summary>
        ''' Runs each time the editor is set up for a cell. The button is reset to a flat,
        ''' transparent look with no caption.
        ''' </summary>
        Public Overrides Sub InitializeContext(ByVal cell As DevComponents.DotNetBar.SuperGrid.GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(cell, style)
            Me.Text = ""
            Me.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
            Me.ColorScheme.CustomizeBackground = Drawing.Color.Transparent
        End Sub

    End Class
    Private Class CalculateButtonColumn
        Inherits DevComponents.DotNetBar.SuperGrid.GridColumn
        Public Event ButtonPressed As ButtonPressedHandler

        Private Sub OnButtonPressed(a As Object, b As EventArgs)
            ' The event carries the cell the editor is currently bound to, so listeners can tell
            ' which row's button was pressed.
            RaiseEvent ButtonPressed(Me, New ColumnButtonPressedEventArgs(EditControl.EditorCell))
        End Sub

        Delegate Sub ButtonPressedHandler(ByVal sender As Object, ByVal e As ColumnButtonPressedEventArgs)
    End Class
End Class
