' Extends the SuperGrid control so that display settings (digit count, trailing zeros, unit mode
' and the project-metric flag) live on the grid and are pushed down to any column or bound row
' that implements the matching display interface. Each setter returns early on an unchanged value,
' stores the new value, propagates it and then raises a change notification named by a constant.
' Units and isProjectMetric both lead to UpdateUnits, which chooses a unit for each column. A
' combo-tree edit control lists numeric values as formatted text in a chosen unit and keeps each
' raw value in its node, and a small holder pairs a base value with its display text.
Imports CalteNor.AwesomeGridEnumerations
Imports UUBase
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports DevComponents.DotNetBar.SuperGrid

''' <summary>
''' Simple extensions of the DotNetBar SuperGrids with additional functionality.
''' </summary>
Public Class AwesomeSupergrid
    Inherits DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Implements IDisplayDecimals

    ''' <summary>
    ''' These strings are the names passed to OnPropertyChanged, so they must match the property
    ''' names they announce.
    ''' </summary>
    Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"
    Public Const PI_TRAILING_ZEROS As String = "DisplayTrailingZeros"
    Public Const PI_UNITS As String = "Units"
    Public Const PI_IS_PROJECT_METRIC As String = "isProjectMetric"

    ''' <summary>
    ''' Number of digits to the right of the decimal if trailing zeros are to be displayed.
    ''' </summary>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _displayedDigits
        End Get
        Set(ByVal value As Integer)

            ' Returning on an equal value skips the column and row loops and avoids a duplicate
            ' change notification.
            If value = _displayedDigits Then _
                Return

            _displayedDigits = value

            'pass it to columns
            For Each col As Object In PrimaryGrid.Columns
                ' Columns that do not implement IDisplayDecimals are skipped and keep their own
                ' digit count.
                Dim formattable As IDisplayDecimals = TryCast(col, IDisplayDecimals)
                If formattable Is Nothing Then Continue For
                formattable.DisplayedDigits = _displayedDigits
            Next

            'pass it to row data items
            If PrimaryGrid.DataSource IsNot Nothing Then
                ' Rows are reached only if the data source casts to IEnumerable(Of Object). A list
                ' of class instances passes through covariance, but a list of value types or a
                ' non-generic source fails the cast, and its rows are left untouched.
                Dim rows As IEnumerable(Of Object) = TryCast(PrimaryGrid.DataSource, IEnumerable(Of Object))
                If rows IsNot Nothing Then
                    For Each row As Object In rows
                        If row IsNot Nothing AndAlso TypeOf row Is IDisplayDecimals Then
                            CType(row, IDisplayDecimals).DisplayedDigits = _displayedDigits
                        End If
                    Next
                End If
            End If

            ' The notification comes after columns and rows are updated, so listeners read the
            ' propagated state.
            OnPropertyChanged(PI_DISPLAYED_DIGITS)

        End Set
    End Property
    Private _displayedDigits As Integer


    ''' <summary>
    ''' Use whether trailing zeros should be displayed after the last digits.
    ''' </summary>
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)

            If value = _displayTrailingZeros Then _
                Return

            _displayTrailingZeros = value

            'pass it on to the columns
            For Each col As Object In PrimaryGrid.Columns
                Dim formattable As IDisplayDecimals = TryCast(col, IDisplayDecimals)
                If formattable IsNot Nothing Then
                    formattable.DisplayTrailingZeros = _displayTrailingZeros
                End If
            Next

            'pass it to row data items
            If PrimaryGrid.DataSource IsNot Nothing Then
                Dim rows As IEnumerable(Of Object) = TryCast(PrimaryGrid.DataSource, IEnumerable(Of Object))
                If rows IsNot Nothing Then
                    For Each row As Object In rows
                        If row IsNot Nothing AndAlso TypeOf row Is IDisplayDecimals Then
                            CType(row, IDisplayDecimals).DisplayTrailingZeros = _displayTrailingZeros
                        End If
                    Next
                End If
            End If

            OnPropertyChanged(PI_TRAILING_ZEROS)

        End Set
    End Property
    Private _displayTrailingZeros As Boolean


    ''' <summary>
    ''' Set the unit type.
    ''' </summary>
    Public Property Units As GridUnits
        Get
            Return _units
        End Get
        Set(ByVal value As GridUnits)

            If value = _units Then _
                Return

            'Assign
            _units = value
            ' _units is assigned first because UpdateUnits reads the field rather than the
            ' incoming value.
            UpdateUnits()

            OnPropertyChanged(PI_UNITS)
        End Set
    End Property
    Private _units As GridUnits

    ''' <summary>
    ''' Set if the project is metric.
    ''' </summary>
    Public Property isProjectMetric As Boolean
        Get
            Return _isProjectMetric
        End Get
        Set(ByVal value As Boolean)
            ' The flag only matters in Project mode, so the columns are recalculated only then.
            If _isProjectMetric = value Then Return
            _isProjectMetric = value

            'Update units.
            If Units = GridUnits.Project Then UpdateUnits()

            OnPropertyChanged(PI_IS_PROJECT_METRIC)
        End Set
    End Property
    Private _isProjectMetric As Boolean


    ''' <summary>
    ''' Update Units.
    ''' </summary>
    Public Sub UpdateUnits()
        ' These locals are reassigned on every iteration; nothing carries over from one column to
        ' the next.
        Dim displayTarget As Object = Nothing
        Dim displayTargetWithUnits As IDisplayDecimalsWithUnits = Nothing

        'Propagate to grid columns.
        For Each col As Object In PrimaryGrid.Columns
            displayTarget = col

            'Check basic case.
            Dim displayTargetWithBasicUnits As IDisplayDecimalsWithBasicUnits = _
                TryCast(displayTarget, IDisplayDecimalsWithBasicUnits)
            ' Basic-unit columns take only a Boolean. It is True for Metric, or for Project with a
            ' metric project, and False for any other mode. ColumnSpecific leaves these columns as
            ' they are.
            If displayTargetWithBasicUnits IsNot Nothing Then
                'Basic case.
                If Units = GridUnits.ColumnSpecific Then Continue For
                displayTargetWithBasicUnits.DisplayBaseUnits = _
                    (_isProjectMetric AndAlso Units = GridUnits.Project) OrElse _
                    (Units = GridUnits.Metric)
                Continue For
            End If

            ' To be updated, a column must implement both IDisplayDecimalsWithUnits and
            ' IDefineSeparateDefaultUnits; otherwise its unit stays unchanged.
            displayTargetWithUnits = TryCast(displayTarget, IDisplayDecimalsWithUnits)
            If displayTargetWithUnits Is Nothing Then Continue For

            Dim defaultUnitsDefiner As IDefineSeparateDefaultUnits = TryCast(displayTarget, IDefineSeparateDefaultUnits)
            If defaultUnitsDefiner Is Nothing Then Continue For

            ' ColumnSpecific uses the user's unit only when the column implements
            ' IDefineUserSpecifiedUnit. Otherwise the Else branch runs, and because _units is
            ' neither Project nor Metric, that column receives DefaultImperialUnit.
            If _units = GridUnits.ColumnSpecific AndAlso TypeOf displayTarget Is IDefineUserSpecifiedUnit Then
                'Column specific case.
                Dim userUnits As IDefineUserSpecifiedUnit = TryCast(displayTarget, IDefineUserSpecifiedUnit)
                displayTargetWithUnits.DisplayUnit = userUnits.UserSpecifiedUnit
            Else
                ' In Project mode the project flag chooses between the column's two default units.
                If _units = GridUnits.Project Then
                    displayTargetWithUnits.DisplayUnit = If(_isProjectMetric, _
                                                            defaultUnitsDefiner.DefaultMetricUnit, _
                                                            defaultUnitsDefiner.DefaultImperialUnit)
                Else
                    ' Metric selects the metric default, and every other mode reaches here and
                    ' selects the imperial default.
                    displayTargetWithUnits.DisplayUnit = If(_units = GridUnits.Metric, _
                                                            defaultUnitsDefiner.DefaultMetricUnit, _
                                                            defaultUnitsDefiner.DefaultImperialUnit)
                End If
            End If
        Next

    End Sub

End Class


''' <summary>
''' Editable combo with most recent items.
''' </summary>
Public Class EditControlComboDoubleWithUnits
    Inherits DevComponents.DotNetBar.SuperGrid.GridComboTreeEditControl
    Implements IDisplayDecimals

    ''' <summary>
    ''' These values are captured once when the control is built. The node texts are fixed at that
    ''' moment, so later changes to DisplayedDigits or DisplayTrailingZeros affect
    ''' EditorFormattedValue but not the listed items.
    ''' </summary>
    Private _dataSource As List(Of Double)
    Private _unitConverter As UnitConverter
    Private _displayUnitIndex As Integer
    Private _displayedDigits As Integer
    Private _displayTrailingZeros As Boolean

    ''' <summary>
    ''' The column hands its values (in the base unit) and their format in; each is listed in the
    ''' column's unit and picks its base value.
    ''' </summary>
    Public Sub New(ByVal arguments As InputArguments)
        ' The arguments object is dereferenced directly, so passing Nothing throws here.
        _dataSource = arguments.DataSource
        _displayedDigits = arguments.DisplayedDigits
        _displayTrailingZeros = arguments.DisplayTrailingZeros
        _unitConverter = arguments.UnitConverter
        _displayUnitIndex = arguments.DisplayUnit
        ' With no data source the format settings are still stored, but the list has no items.
        If _dataSource Is Nothing Then Return
        For Each value As Double In _dataSource
            ' The node text is the value converted to the display unit, while Tag keeps the
            ' original Double. Duplicate values produce duplicate nodes.
            Nodes.Add(New DevComponents.AdvTree.Node(value.FormatDecimal(_unitConverter, _displayUnitIndex, _displayedDigits, _displayTrailingZeros)) With {.Tag = value})
        Next
    End Sub

    Public Overrides ReadOnly Property EditorFormattedValue() As String
        Get
            If EditorCell Is Nothing Then Return MyBase.EditorFormattedValue
            ' CDbl turns an empty cell value into 0, and a non-numeric value throws. The current
            ' DisplayedDigits and DisplayTrailingZeros are used here rather than the values
            ' captured at construction.
            Return CDbl(EditorCell.Value) _
                .FormatDecimal(_unitConverter, _displayUnitIndex, DisplayedDigits, DisplayTrailingZeros)
        End Get
    End Property

    ''' <summary>
    ''' Set read-only from the data row.
    ''' </summary>
    Public Overrides Sub InitializeContext(cell As GridCell, _
                                           style As CellVisualStyle)
        ' The row's bound object decides read-only state only if it implements
        ' IContainReadonlyProperties; any other object keeps the default behaviour.
        Dim rowData As IContainReadonlyProperties = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)

        If rowData Is Nothing Then
            MyBase.InitializeContext(cell, style)
            Exit Sub
        End If

        ' A cell becomes read-only when its column's DataPropertyName appears in the row's set.
        ' ReadOnly is assigned before the base initialization runs, so that code sees the flag
        ' already in place.
        cell.ReadOnly = rowData.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
        MyBase.InitializeContext(cell, style)
    End Sub

#Region "IDisplayDecimals Implementation"

    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _displayedDigits
        End Get
        Set(ByVal value As Integer)
            ' The setter only stores the value; existing node texts are not reformatted.
            _displayedDigits = value
        End Set
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            _displayTrailingZeros = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Input arguments we set as value to data source cell.
    ''' </summary>
    Public Class InputArguments
        ''' <summary>
        ''' InputArguments bundles everything the constructor copies, so that one object can
        ''' configure the editor.
        ''' </summary>
        Public Property DataSource As List(Of Double)
        Public Property DisplayedDigits As Integer
        Public Property DisplayTrailingZeros As Boolean
        Public Property UnitConverter As UnitConverter
        ''' <summary>
        ''' DisplayUnit is an index that is passed with UnitConverter to FormatDecimal, not a unit
        ''' object.
        ''' </summary>
        Public Property DisplayUnit As Integer

        Public Sub New(ByVal data_source As List(Of Double), _
                       ByVal digits As Integer, _
                       ByVal trailing_zeros As Boolean, _
                       ByVal unit_converter As UnitConverter, _
                       ByVal display_unit_index As Integer)
            Me.DataSource = data_source
            Me.DisplayedDigits = digits
            Me.DisplayTrailingZeros = trailing_zeros
            Me.UnitConverter = unit_converter
            Me.DisplayUnit = display_unit_index
        End Sub

    End Class
End Class

''' <summary>
''' Class with known base units and formatting.
''' </summary>
Public Class DoubleWithUnitAndFormatting

    ''' <summary>
    ''' These constants hold the property names for change notification and binding.
    ''' </summary>
    Public Const PI_BASE_VALUE As String = "BaseValue"
    Public Const PI_DISPLAY_VALUE As String = "DisplayValue"

    ''' <summary>
    ''' Nothing here ties BaseValue and DisplayValue together, so the caller must keep the text in
    ''' step with the number.
    ''' </summary>
    Public Property BaseValue As Double

    Public Property DisplayValue As String

End Class
