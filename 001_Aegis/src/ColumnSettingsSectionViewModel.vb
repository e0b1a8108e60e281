Imports UUBase.Common.Math.Units

''' <summary>
''' The state behind the columns page of a table's options (ColumnSettingsSection): the columns
''' chosen in the tree, and their visibility, decimal digits, trailing zeros and unit, read from and
''' written to every chosen column at once.
''' </summary>
Public Class ColumnSettingsSectionViewModel

    ''' <summary>The unit indices a unit column may take (its unit type 0 is a length: m, ft, mm, in).</summary>
    Private Shared ReadOnly LengthUnits As Length.Unit() = {Length.Unit.Meter, Length.Unit.Foot, Length.Unit.Millimeter, Length.Unit.Inch}

    Private ReadOnly _settings As IContainListOfColumnSettings
    Private _selected_columns As New List(Of BasicColumnDisplaySettings)

    Public Event ColumnVisibilityChanged()
    Public Event ColumnDecimalDigitsChanged()
    Public Event ColumnUnitsChanged()
    Public Event ColumnShowTrailingZerosChanged()
    Public Event InfoVisibilityChanged()
    Public Event EnableColumnUnitsComboChanged()

    Public Sub New(settings As IContainListOfColumnSettings)
        _settings = settings
        If _settings IsNot Nothing Then
            AddHandler _settings.ColumnSpecificUnitsEnabledChanged, AddressOf OnColumnSpecificUnitsEnabledChanged
        End If
    End Sub

    ''' <summary>The columns chosen in the tree; never Nothing.</summary>
    Public Property SelectedColumns As List(Of BasicColumnDisplaySettings)
        Get
            Return _selected_columns
        End Get
        Set(value As List(Of BasicColumnDisplaySettings))
            _selected_columns = If(value, New List(Of BasicColumnDisplaySettings))
        End Set
    End Property

    Public Function GetSelectedDecimalColumns() As List(Of DecimalColumnDisplaySettings)
        Return _selected_columns.OfType(Of DecimalColumnDisplaySettings)().ToList()
    End Function

    Public Function GetSelectedDecimalUnitColumns() As List(Of DecimalUnitColumnDisplaySettings)
        Return _selected_columns.OfType(Of DecimalUnitColumnDisplaySettings)().ToList()
    End Function

    ''' <summary>A column's unit can be chosen only when the table's units are set per column.</summary>
    Public Function GetIsUnitComboEnabled() As Boolean
        Return _settings IsNot Nothing AndAlso _settings.ColumnSpecificUnitsEnabled
    End Function

    ''' <summary>The hint is shown while the units are not set per column (the unit choice is locked).</summary>
    Public Function GetInfoMessageVisibility() As Boolean
        Return Not GetIsUnitComboEnabled()
    End Function

    ''' <summary>True when every chosen column is shown.</summary>
    Public Function GetVisibility() As Boolean
        Return _selected_columns.Count > 0 AndAlso _selected_columns.All(Function(c) c.Visible)
    End Function

    ''' <summary>The digits of the first chosen decimal column; Nothing without one.</summary>
    Public Function GetDigits() As Object
        Dim first = GetSelectedDecimalColumns().FirstOrDefault()
        Return If(first Is Nothing, Nothing, CObj(first.Digits))
    End Function

    Public Function GetTrailingZeros() As Boolean
        Dim first = GetSelectedDecimalColumns().FirstOrDefault()
        Return first IsNot Nothing AndAlso first.DisplayTrailingZeros
    End Function

    ''' <summary>The names of the units the chosen unit columns can take; empty when none is chosen.</summary>
    Public Function GetUnitStrings() As List(Of String)
        If GetSelectedDecimalUnitColumns().Count = 0 Then Return New List(Of String)
        Return LengthUnits.Select(Function(u) Length.getName(u)).ToList()
    End Function

    ''' <summary>The position of the first chosen unit column's unit in GetUnitStrings.</summary>
    Public Function GetUnit() As Integer
        Dim first = GetSelectedDecimalUnitColumns().FirstOrDefault()
        If first Is Nothing Then Return -1
        Return Array.IndexOf(LengthUnits, CType(first.Unit, Length.Unit))
    End Function

    Public Sub UpdateVisibility(visible As Boolean)
        For Each c In _selected_columns
            c.Visible = visible
        Next
        RaiseEvent ColumnVisibilityChanged()
    End Sub

    Public Sub UpdateDigits(digits As Integer)
        For Each c In GetSelectedDecimalColumns()
            c.Digits = digits
        Next
        RaiseEvent ColumnDecimalDigitsChanged()
    End Sub

    Public Sub UpdateTrailingZeros(show As Boolean)
        For Each c In GetSelectedDecimalColumns()
            c.DisplayTrailingZeros = show
        Next
        RaiseEvent ColumnShowTrailingZerosChanged()
    End Sub

    Public Sub UpdateUnit(index As Integer)
        If index < 0 OrElse index >= LengthUnits.Length Then Return
        For Each c In GetSelectedDecimalUnitColumns()
            c.Unit = LengthUnits(index)
        Next
        RaiseEvent ColumnUnitsChanged()
    End Sub

    Private Sub OnColumnSpecificUnitsEnabledChanged(sender As Object)
        RaiseEvent EnableColumnUnitsComboChanged()
        RaiseEvent InfoVisibilityChanged()
    End Sub

End Class
