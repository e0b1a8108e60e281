' Shows the computed results for the selected item in a read-only grid with two columns, name and
' value, and lets measured quantities switch between base and alternate display units. The
' constructor builds the columns. Initialize must run before SetActiveItem, because it creates the
' list the grid binds to and the converters that UpdateDisplayUnits assigns. SetActiveItem clears
' the list, adds rows for each kind the item matches, reapplies units and rebinds the grid.
' Unit-aware rows are also kept in fields, so DisplayBaseUnits can re-format them without
' rebuilding the list.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Math.Units

Partial Public Class BME_ResultsGrid
    Inherits SuperGridControl

    Private _colDisplayName As GridColumn
    Private _colValue As GridColumn
    Private _resultsList As List(Of BaseRowUnitObject)
    ''' <summary>
    ''' Each field holds the last row built for its quantity. It is replaced whenever a row of that
    ''' kind is built and is not reset by SetActiveItem.
    ''' </summary>
    Private _resultLength As BaseRowUnitObject
    Private _resultTonnage As BaseRowUnitObject
    Private _resultVolume As BaseRowUnitObject
    Private _resultDensity As BaseRowUnitObject
    Private _lengthConverter As LengthConverter
    Private _weightConverter As WeightConverter
    Private _volumeConverter As VolumeConverter
    Private _densityConverter As DensityConverter
    Private _selectedObject As Object
    ''' <summary>
    ''' AddResultsForICoreEntity calls members on this without a null check, so it must be set
    ''' before a core entity is selected.
    ''' </summary>
    Private _BME As BlockModelEvaluation.BlockModelEvaluationRings
    Private _displayBaseUnits As Boolean

    ''' <summary>A read-only grid of two columns: each result's name and its value.</summary>
    Public Sub New()
        _colDisplayName = New GridColumn(String.Empty) With {.ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells}
        _colValue = New GridColumn(My.Resources.UI_Strings.str_Value) With {.ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
        PrimaryGrid.Columns.Add(_colDisplayName)
        PrimaryGrid.Columns.Add(_colValue)
    End Sub

    Public Sub Initialize()
        _colDisplayName.DataPropertyName = NameOf(BaseRowUnitObject.DisplayName)
        _colValue.DataPropertyName = NameOf(BaseRowUnitObject.Value)
        _resultsList = New List(Of BaseRowUnitObject)
        PrimaryGrid.DataSource = _resultsList
        ' Each converter starts with both units set to the metric base unit. UpdateDisplayUnits
        ' later sets each row's DisplayUnit to choose what is actually shown.
        _lengthConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Meter)
        _weightConverter = New WeightConverter(Weight.Unit.MetricTons, Weight.Unit.MetricTons)
        _volumeConverter = New VolumeConverter(Volume.Unit.CubicMeters, Volume.Unit.CubicMeters)
        _densityConverter = New DensityConverter(Density.Unit.KilogramsPerCubicMetre, Density.Unit.KilogramsPerCubicMetre)
    End Sub

    ''' <summary>
    ''' Hidden so the designer does not write the evaluation object into generated initialization
    ''' code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BME As BlockModelEvaluation.BlockModelEvaluationRings
        Get
            Return _BME
        End Get
        Set(value As BlockModelEvaluation.BlockModelEvaluationRings)
            _BME = value
        End Set
    End Property

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Only an actual change re-formats the rows. The default False selects the alternate
            ' units (feet, short tons, cubic feet, tonnes per cubic metre).
            If Not value = _displayBaseUnits Then
                _displayBaseUnits = value
                UpdateDisplayUnits()
            End If
        End Set
    End Property

    Public Sub SetActiveItem(ByVal item As Object)
        _selectedObject = item
        ' Clearing first keeps rows of the previously selected item from staying in the grid.
        _resultsList.Clear()
        Dim ring = TryCast(_selectedObject, Ring)
        Dim ce = TryCast(_selectedObject, ICoreEntity)
        Dim meshResult = TryCast(_selectedObject, MeshResults)
        ' These are separate Ifs, not ElseIf. An item matching several types gets each set of rows
        ' appended in the order ring, core entity, mesh result.
        If ring IsNot Nothing Then
            AddResultsForRing(ring)
        End If
        If ce IsNot Nothing Then
            AddResultsForICoreEntity(ce)
        End If
        If meshResult IsNot Nothing Then
            AddResultsForMeshResults(meshResult)
        End If
        UpdateDisplayUnits()
        ' Setting the source to Nothing and back makes the grid re-read the list, because a plain
        ' List(Of T) raises no notification when items are cleared or added.
        PrimaryGrid.DataSource = Nothing
        PrimaryGrid.DataSource = _resultsList
    End Sub

    Private Sub AddResultsForRing(ByVal ring As Ring)
#Disable Warning BC42016 ' Conversion from 'Double' to 'Integer' may result in a runtime error.
        ' Count rows pass True so the number is shown as plain text. No field keeps them, so unit
        ' changes never touch them.
        _resultsList.Add(New BaseRowUnitObject(My.Resources.UI_Strings.str_Hole_Count, ring.GetHoleCount, True))
        _resultsList.Add(New BaseRowUnitObject(My.Resources.UI_Strings.str_Breakthrough_Holes, ring.GetBreakthroughCount, True))
#Enable Warning BC42016 ' Conversion from 'Double' to 'Integer' may result in a runtime error.
        _resultLength = New BaseRowUnitObject(My.Resources.UI_Strings.str_Length_Drilled1, ring.CalculateLengthDrilledInHoles, False)
        _resultsList.Add(_resultLength)
    End Sub

    Private Sub AddResultsForICoreEntity(ByVal ce As ICoreEntity)
        ' Entities the evaluation does not contain produce no rows at all.
        If BME.Contains(ce) Then
            _resultTonnage = New BaseRowUnitObject(My.Resources.UI_Strings.str_Tonnage, BME.GetTotalTonnage(ce), False)
            _resultVolume = New BaseRowUnitObject(My.Resources.UI_Strings.str_Volume, BME.GetTotalVolume(ce), False)
            _resultDensity = New BaseRowUnitObject(My.Resources.UI_Strings.str_Density, BME.GetTotalDensity(ce), False)
            _resultsList.Add(_resultTonnage)
            _resultsList.Add(_resultVolume)
            _resultsList.Add(_resultDensity)
            Dim meshList = BME.GetAllMeshResults(ce)
            ' Per-mesh attributes are listed only when the entity has exactly one mesh result.
            ' With none or several, only the three totals appear.
            If meshList.Count = 1 Then
                Dim mesh = meshList.First()
                For Each att In mesh.Attributes
                    ' Attribute rows get no converter and are not kept in a field, so they keep
                    ' the value formatted by the constructor and their bare name.
                    _resultsList.Add(New BaseRowUnitObject(att.Key, att.Value, False))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the core-entity path, a mesh result selected directly always lists every attribute
    ''' after its totals.
    ''' </summary>
    Private Sub AddResultsForMeshResults(ByVal mesh As MeshResults)
        _resultTonnage = New BaseRowUnitObject(My.Resources.UI_Strings.str_Tonnage, mesh.Tonnage, False)
        _resultVolume = New BaseRowUnitObject(My.Resources.UI_Strings.str_Volume, mesh.Volume, False)
        _resultDensity = New BaseRowUnitObject(My.Resources.UI_Strings.str_Density, mesh.Density, False)
        _resultsList.Add(_resultTonnage)
        _resultsList.Add(_resultVolume)
        _resultsList.Add(_resultDensity)
        For Each att In mesh.Attributes
            _resultsList.Add(New BaseRowUnitObject(att.Key, att.Value, False))
        Next
    End Sub

    ''' <summary>
    ''' For each unit-aware row that exists, this assigns its converter, picks a unit from
    ''' DisplayBaseUnits, and asks the row to re-format. For example, False gives the tonnage row
    ''' ShortTons, while True gives MetricTons.
    ''' </summary>
    Private Sub UpdateDisplayUnits()
        If _resultLength IsNot Nothing Then
            _resultLength.UnitConverter = _lengthConverter
            _resultLength.DisplayUnit = If(DisplayBaseUnits, CInt(Length.Unit.Meter), CInt(Length.Unit.Foot))
            _resultLength.UpdateDisplayedValues()
        End If
        If _resultTonnage IsNot Nothing Then
            _resultTonnage.UnitConverter = _weightConverter
            _resultTonnage.DisplayUnit = If(DisplayBaseUnits, CInt(Weight.Unit.MetricTons), CInt(Weight.Unit.ShortTons))
            _resultTonnage.UpdateDisplayedValues()
        End If
        If _resultVolume IsNot Nothing Then
            _resultVolume.UnitConverter = _volumeConverter
            _resultVolume.DisplayUnit = If(DisplayBaseUnits, CInt(Volume.Unit.CubicMeters), CInt(Volume.Unit.CubicFeet))
            _resultVolume.UpdateDisplayedValues()
        End If
        If _resultDensity IsNot Nothing Then
            _resultDensity.UnitConverter = _densityConverter
            ' The alternate density unit is tonnes per cubic metre, not an imperial unit.
            _resultDensity.DisplayUnit = If(DisplayBaseUnits, CInt(Density.Unit.KilogramsPerCubicMetre), CInt(Density.Unit.TonnesPerCubicMeter))
            _resultDensity.UpdateDisplayedValues()
        End If
    End Sub

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Partial Private Class BaseRowUnitObject
        Inherits AbstractRowUnitObject

        Private _displayName As String
        ''' <summary>
        ''' These constants expose the property names as strings for code that binds by name.
        ''' </summary>
        Public Const DisplayNameName As String = NameOf(DisplayName)
        Private _value As String
        Public Const ValueName As String = NameOf(Value)
        Private _valueDouble As Double
        Private _text As String
        ''' <summary>
        ''' The flag is read only in the constructor. UpdateDisplayedValues always uses
        ''' FormatDecimal, but in this code count rows never reach it.
        ''' </summary>
        Private _isValueString As Boolean

        ''' <summary>
        ''' A row named text holding value. A value string (a count) is shown as it is, without units
        ''' or decimals; any other value is formatted with the row's unit and digits.
        ''' </summary>
        Public Sub New(text As String, value As Double, isValueString As Boolean)
            _text = text
            _displayName = text
            _valueDouble = value
            _isValueString = isValueString
            _value = If(isValueString, value.ToString(), value.FormatDecimal(Me))
        End Sub

        Public Property DisplayName As String
            Get
                Return _displayName
            End Get
            Set(ByVal value As String)
                _displayName = value
            End Set
        End Property

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                _value = value
            End Set
        End Property

        Public Overrides Sub UpdateDisplayedValues()
            ' Formatting from the stored Double rather than the displayed string keeps repeated
            ' unit switches from compounding rounding.
            Me.Value = _valueDouble.FormatDecimal(Me)
            If UnitConverter IsNot Nothing Then
                ' The name is rebuilt from the original _text each time, so switching units twice
                ' yields one unit suffix rather than two stacked ones.
                DisplayName = String.Format("{0} ({1})", _text, DisplayUnitString)
            Else
                DisplayName = _text
            End If

            ' Raising both notifications lets bound cells refresh the value and the name after a
            ' unit change that does not rebind the grid.
            OnPropertyChanged(NameOf(Value))
            OnPropertyChanged(NameOf(DisplayName))
        End Sub

    End Class

End Class
