' Defines one column of a per-hole table: which hole field it shows, the unit converter used to
' format that field, and an optional NCalc formula evaluated for each row. Setting ColumnValue
' picks the field and rebuilds the converter, and setting CustomFormula drops the cached
' expression so it is rebuilt. EvaluateFormula stores the row in _model, builds the expression
' once per formula, refills its LAB_ parameters from that row on every call, and sends custom
' function calls to handleCustomFunction, which reads the same stored row. Through
' ICustomTypeDescriptor, a property grid sees only the properties that GetAllowedProperties lists
' for the current field, and the nested CollectionEditor adds new columns as this type.
Imports System.ComponentModel
Imports calmeZo.Utilities.EqualityComparers
Imports Aegis.Extensions
Imports Aegis.Reporting
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions

Public Class PerHoleTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' These identifiers are raised in PropertyChanged and are also matched against
    ''' PropertyDescriptor names in GetFilteredProperties, so each must stay equal to the name of
    ''' the property it stands for.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"
    Public Const CUSTOM_FORMULA_PROPERTY_IDENTIFIER As String = "CustomFormula"
    ''' <summary>The start-delay setting of the delay columns (StartDelay, Delays, UniqueDelays); no property of the header bears it yet.</summary>
    Public Const START_DELAY_PROPERTIES_IDENTIFIER As String = "StartDelayProperties"

    ''' <summary>
    ''' The row currently being evaluated, set by EvaluateFormula and read by assignIdentifiers and
    ''' by the custom function handlers. It is Nothing until the first evaluation of a non-empty
    ''' formula, which is why the polyline handlers reach it through null-conditional access.
    ''' </summary>
    Protected _model As HoleTableRowModel

    ''' <summary>
    ''' Each converter is created on first request and then reused for the life of this header, so
    ''' every caller of the getter shares one instance.
    ''' </summary>
    Private _tiltAngleConverter As UUBase.Common.Math.IAngleConverter
    Private _rotationAngleConverter As UUBase.Common.Math.IAngleConverter

    Public Function GetTiltAngleConverter() As UUBase.Common.Math.IAngleConverter
        If _tiltAngleConverter Is Nothing Then
            _tiltAngleConverter = New UUBase.Common.Classes.AngularConverter
        End If
        Return _tiltAngleConverter
    End Function

    Public Function GetRotationAngleConverter() As UUBase.Common.Math.IAngleConverter
        If _rotationAngleConverter Is Nothing Then
            _rotationAngleConverter = New UUBase.Common.Classes.AngularConverter
        End If
        Return _rotationAngleConverter
    End Function

    <LocalizableDisplayName("str_Column_Value"), LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            ' The field is kept as a plain integer in the inherited Value and cast back on read,
            ' so the numbers in TableField must not be renumbered.
            Return CType(Value, TableField)
        End Get
        Set(newValue As TableField)
            ' Assigning the field the column already shows does nothing: the unit postfix is not
            ' reset and no change event is raised.
            If Value = CInt(newValue) Then
                Return
            End If
            ' Value must be written before updateUnitConverter runs, because that method selects
            ' on ColumnValue, which reads Value.
            Value = CInt(newValue)
            UnitPostfix = TableHeader.PostfixOptions.Header
            updateUnitConverter()
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <LocalizableDisplayName("str_Custom_Formula"), LocalizableDescription("str_Display_the_results_of_custom_formula")>
    Public Property CustomFormula As String
        Get
            Return Tag
        End Get
        Set(value As String)
            ' String.Compare here is culture-aware and case-sensitive, so changing only the letter
            ' case counts as a new formula.
            If 0 = String.Compare(Tag, value) Then
                Return
            Else
                Tag = value
                ' Clearing the cached expression makes the next EvaluateFormula build a new one
                ' from the new text; the error flag is reset so a failure of the old formula does
                ' not carry over.
                _custom_formula = Nothing
                _error = False
            End If
            updateUnitConverter()
            ' This literal has the same text as CUSTOM_FORMULA_PROPERTY_IDENTIFIER; keep the two
            ' equal if either changes.
            OnPropertyChanged("CustomFormula")
        End Set
    End Property

    ''' <summary>
    ''' Picks the converter from the current field: distances use a feet/meter converter, hole and
    ''' charge diameters inch/millimeter, charge weight lb/kgs, and the three delay fields a
    ''' converter built with milliseconds at both ends. Any other field, including CustomFormula,
    ''' leaves _unitConverter as Nothing.
    ''' </summary>
    Private Sub updateUnitConverter()
        Select Case ColumnValue
            Case TableField.HoleLength,
                 TableField.CollarOffset,
                 TableField.ToeOffset,
                 TableField.HorizontalCollarOffset,
                 TableField.VerticalCollarOffset,
                 TableField.HorizontalPivotOffset,
                 TableField.VerticalPivotOffset,
                 TableField.ChargeLength,
                 TableField.DeckFrom,
                 TableField.DeckTo,
                 TableField.HorizontalCollarOffsetLR,
                 TableField.HorizontalPivotOffsetLR,
                 TableField.CollarXYZ,
                 TableField.CollarX,
                 TableField.CollarY,
                 TableField.CollarZ,
                 TableField.ToeXYZ,
                 TableField.ToeX,
                 TableField.ToeY,
                 TableField.ToeZ,
                 TableField.PrimerDistanceFromCollar,
                 TableField.PrimerDistanceFromToe,
                 TableField.VerticalPivotDistance,
                 TableField.VerticalPivotOffsetFromFloor,
                 TableField.RelativeHorizontalCollarOffset,
                 TableField.DeltaCollar,
                 TableField.DeltaToe,
                 TableField.DeltaLength,
                 TableField.MinimumChargeCollar,
                 TableField.MaximumChargeToe,
                 TableField.SurveyedLength,
                 TableField.PlannedLength,
                 TableField.DistanceBetweenPrimingPoints,
                 TableField.RemoteDrilling,
                 TableField.PivotXYZ,
                 TableField.PivotX,
                 TableField.PivotY,
                 TableField.PivotZ
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Feet, UUBase.Common.Math.Units.Length.Unit.Meter)
            Case TableField.HoleDiameter,
                 TableField.ChargeDiameter
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Inch, UUBase.Common.Math.Units.Length.Unit.Millimeter)
            Case TableField.ChargeWeight
                _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.lb, UUBase.Common.Math.Units.Weight.unit.kgs)
            Case TableField.StartDelay,
                 TableField.Delays,
                 TableField.UniqueDelays
                _unitConverter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.unit.ms, UUBase.Common.Math.Units.Time.unit.ms)
            Case Else
                _unitConverter = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' The parsed formula, built once and reused for every row until CustomFormula changes; _error
    ''' and _error_message record the most recent evaluation failure.
    ''' </summary>
    Private _custom_formula As NCalc.Expression
    Private _error As Boolean
    Private _error_message As String

    ''' <summary>
    ''' Returns an empty string when there is no formula. Each call evaluates the formula for
    ''' the given row. A failure sets the flag, keeps its message and returns the formatted
    ''' error text.
    ''' </summary>
    Public Function EvaluateFormula(ByVal model As HoleTableRowModel, projectIsBaseUnits As Boolean) As String
        ' An empty or missing formula returns before _model is touched, so _model keeps the last
        ' row that had a formula.
        If String.IsNullOrEmpty(CustomFormula) Then
            Return String.Empty
        Else
            ' _model has to be set before the expression is built or evaluated, because
            ' assignIdentifiers and every custom function handler read the row from it.
            _model = model
        End If

        Try
            If _custom_formula Is Nothing Then
                configureCustomFormula()
            End If
            ' This overwrites the parameters with the values of the current _model before each
            ' evaluation. A parameter that is set only under a condition is removed when that
            ' condition fails.
            assignIdentifiers(_custom_formula)
            ' The result is converted to text whatever its type, so a formula that yields a
            ' number, a boolean or a string all come back as strings.
            Return _custom_formula.Evaluate.ToString()
        Catch e As ArgumentException
            ' Both catch blocks set the same flag and keep the message of this failure.
            _error = True
            _error_message = e.Message
            ' The error text is returned as the cell value instead of being thrown, so one bad row
            ' does not stop the rest of the table from being filled.
            Return String.Format(My.Resources.UI_Strings.str_Error_formatter_format1, e.Message)
        Catch e As Exception
            _error = True
            _error_message = e.Message
            Return String.Format(My.Resources.UI_Strings.str_Error_formatter_format1, e.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs only when no expression is cached, so the handler is attached once per expression
    ''' object and the parameters are first filled here, then refilled by EvaluateFormula before
    ''' each evaluation.
    ''' </summary>
    Private Sub configureCustomFormula()
        _custom_formula = New NCalc.Expression(CustomFormula)
        _error = False
        ' Using the Prameters collection that may be better.
        RemoveHandler _custom_formula.EvaluateFunction, AddressOf handleCustomFunction ' remove the handler so that duplicated calls don't occur
        AddHandler _custom_formula.EvaluateFunction, AddressOf handleCustomFunction
        assignIdentifiers(_custom_formula)
    End Sub

    ''' <summary>
    ''' Publishes every row value a formula can name as an NCalc parameter. All unit-aware getters
    ''' are called with unit conversion turned on. A list value with exactly one element is stored
    ''' as the bare number so a formula can do arithmetic on it; any other count, including zero, is
    ''' stored as the text from formatColumnValuesWithoutUnits.
    ''' </summary>
    Private Sub assignIdentifiers(exp As NCalc.Expression)
        Dim usesUnits As Boolean = True

        With exp
            ' Ring
            .Parameters("LAB_RID") = _model.RingsetID
            .Parameters("LAB_SID") = _model.SceanrioID
            .Parameters("LAB_AZR") = _model.RingAzimuth
            .Parameters("LAB_DUMP") = _model.RingDump
            .Parameters("LAB_RING") = _model.RingID
            Dim ptx = _model.RingReferenceLineIntersection
            ' Without a reference line intersection the four ring point parameters are removed
            ' rather than left behind, because the expression object is reused and would otherwise
            ' still carry the previous row's point. LAB_XINT holds the point's text form and the
            ' other three its coordinates.
            If ptx IsNot Nothing Then
                .Parameters("LAB_XINT") = ptx.ToString
                .Parameters("LAB_XR") = ptx.x
                .Parameters("LAB_YR") = ptx.y
                .Parameters("LAB_ELEVR") = ptx.z
            Else
                .Parameters.Remove("LAB_XINT")
                .Parameters.Remove("LAB_XR")
                .Parameters.Remove("LAB_YR")
                .Parameters.Remove("LAB_ELEVR")
            End If

            .Parameters("LAB_L") = _model.HoleLength(usesUnits)
            .Parameters("LAB_D") = _model.HoleDiameter(usesUnits)
            .Parameters("LAB_ROT") = _model.HoleRotation(Me)
            .Parameters("LAB_ROTR") = _model.HoleRotationInRadians
            .Parameters("LAB_ROTD") = _model.HoleRotationInDegrees
            .Parameters("LAB_ROTF") = _model.HoleAngleFactor
            .Parameters("LAB_TILT") = _model.HoleTilt(Me)
            .Parameters("LAB_RODC") = _model.HoleRodCount

            ' Holes and charge attributes
            .Parameters("LAB_BKTH") = _model.HoleBreakthrough
            .Parameters("LAB_ID") = _model.HoleID
            .Parameters("LAB_UP") = _model.IsHoleUpHole(_model)
            ' Collar
            .Parameters("LAB_XC") = _model.HoleCollarX(usesUnits)
            .Parameters("LAB_YC") = _model.HoleCollarY(usesUnits)
            .Parameters("LAB_ELEVC") = _model.HoleCollarZ(usesUnits)
            ' Toe
            .Parameters("LAB_XT") = _model.HoleToeX(usesUnits)
            .Parameters("LAB_YT") = _model.HoleToeY(usesUnits)
            .Parameters("LAB_ELEVT") = _model.HoleToeZ(usesUnits)

            .Parameters("LAB_HP") = _model.HolePivotX(usesUnits)
            .Parameters("LAB_VP") = _model.HolePivotY(usesUnits)
            .Parameters("LAB_ELEV") = _model.HolePivotZ(usesUnits)
            .Parameters("LAB_COLLAR") = _model.HoleCollarOffset(usesUnits)
            .Parameters("LAB_TOE") = _model.HoleToeOffset(usesUnits)
            .Parameters("LAB_AZ") = _model.HoleAzimuth
            .Parameters("LAB_ANG") = _model.HoleAngleFromHorizontal(Me)
            .Parameters("LAB_ANGV") = _model.HoleAngleFromVertical(Me)
            .Parameters("LAB_DCOL") = _model.DistanceToChargeCollar(True, Nothing)

            ' The model's default property, read with the same unit flag as the other getters.
            .Parameters("LAB_VALUE") = _model(usesUnits)
            .Parameters("LAB_PRIC") = _model.ChargePrimerCount(Nothing)
            .Parameters("LAB_CHL") = _model.ChargeLength(usesUnits, Nothing)
            .Parameters("LAB_CHW") = _model.ChargeWeight(usesUnits, Nothing)
            .Parameters("LAB_EXPL") = _model.ChargeExplosive(Nothing)

            ' For example a charge with two decks of different density yields a two-element list,
            ' so LAB_EXPD becomes formatted text; a single deck yields the number itself.
            Dim density As List(Of Double) = _model.ChargeExplosiveDensity(usesUnits, Nothing)
            If density.Count = 1 Then
                .Parameters("LAB_EXPD") = density.First
            Else
                .Parameters("LAB_EXPD") = formatColumnValuesWithoutUnits(density)
            End If

            ' Primers
            Dim deckFrom As List(Of Double) = _model.ChargeDeckFrom(usesUnits, Nothing)
            If deckFrom.Count = 1 Then
                .Parameters("LAB_HPRI") = deckFrom.First
            Else
                .Parameters("LAB_HPRI") = formatColumnValuesWithoutUnits(deckFrom)
            End If
            Dim deckTo As List(Of Double) = _model.ChargeDeckTo(usesUnits, Nothing)
            If deckTo.Count = 1 Then
                .Parameters("LAB_HPRIT") = deckTo.First
            Else
                .Parameters("LAB_HPRIT") = formatColumnValuesWithoutUnits(deckTo)
            End If

            Dim chargeDiameters As List(Of Double) = _model.ChargeDiameter(usesUnits, Nothing)
            If chargeDiameters.Count = 1 Then
                .Parameters("LAB_HDIA") = chargeDiameters.First
            Else
                .Parameters("LAB_HDIA") = formatColumnValuesWithoutUnits(chargeDiameters)
            End If

            Dim sequence As List(Of Integer) = _model.ChargeSequence(Nothing)
            If sequence.Count = 1 Then
                .Parameters("LAB_SEQ") = sequence.First
            Else
                .Parameters("LAB_SEQ") = formatColumnValuesWithoutUnits(sequence)
            End If

            Dim delayNumbers As List(Of Integer) = _model.ChargeDelayNumbers(Nothing)
            ' A Nothing list is published as the localized error text instead of a number, and
            ' LAB_UDELAYN below takes the same text.
            If delayNumbers Is Nothing Then
                .Parameters("LAB_DELAYN") = My.Resources.UI_Strings.str_Error
            ElseIf delayNumbers.Count = 1 Then
                .Parameters("LAB_DELAYN") = delayNumbers.First
            Else
                .Parameters("LAB_DELAYN") = formatColumnValuesWithoutUnits(delayNumbers)
            End If

            Dim delays As List(Of Double) = _model.ChargeDelays(Nothing)
            If delays.Count = 1 Then
                .Parameters("LAB_DELAY") = delays.First
            Else
                .Parameters("LAB_DELAY") = formatColumnValuesWithoutUnits(delays)
            End If
            ' Both names refer to the same stored value, so a formula may use either of them.
            .Parameters("LAB_DELAYS") = .Parameters("LAB_DELAY")

            Dim positiveDelays = delays.Where(Function(d) d >= 0)
            ' The start delay is the smallest non-negative delay of the hole, or NaN when there is
            ' none. For delays {50, -1, 25} the negative entry is dropped and the result is 25;
            ' for {-1} alone it is NaN.
            Dim startDelay As Double = If(positiveDelays IsNot Nothing AndAlso positiveDelays.Count > 0, positiveDelays.Min, Double.NaN)
            .Parameters("LAB_SDELAY") = startDelay

            .Parameters("LAB_DETN") = _model.ChargeUniqueDetonatorNames(Nothing)
            .Parameters("LAB_PRIN") = _model.ChargeUniquePrimerNames(Nothing)

            If delayNumbers Is Nothing Then
                .Parameters("LAB_UDELAYN") = My.Resources.UI_Strings.str_Error
            Else
                ' A HashSet removes repeated delay numbers, so {4, 4} gives the single number 4
                ' while {3, 3, 5} gives formatted text built from 3 and 5.
                Dim uniqueDelayNumbers As New HashSet(Of Integer)(delayNumbers)
                If uniqueDelayNumbers.Count = 1 Then
                    .Parameters("LAB_UDELAYN") = uniqueDelayNumbers.First
                Else
                    .Parameters("LAB_UDELAYN") = formatColumnValuesWithoutUnits(uniqueDelayNumbers.ToList)
                End If
            End If

            ' Delays are reduced to distinct values with a DoubleEqualityComparer built with
            ' 0.0001 rather than by exact equality; as above, one remaining value is stored as a
            ' number and more than one as text.
            Dim uniqueDelays = delays.Distinct(New DoubleEqualityComparer(0.0001))
            If uniqueDelays.Count = 1 Then
                .Parameters("LAB_UDELAY") = uniqueDelays.First
            Else
                .Parameters("LAB_UDELAY") = formatColumnValuesWithoutUnits(uniqueDelays.ToList)
            End If
            .Parameters("LAB_UDELAYS") = .Parameters("LAB_UDELAY")

            ' Missing planned or surveyed paths give NaN for the matching length, so a formula
            ' still evaluates and yields NaN instead of failing on an unknown parameter.
            If _model.Hole.Planned IsNot Nothing Then
                .Parameters("LAB_PLEN") = _model.Hole.Planned.Length
            Else
                .Parameters("LAB_PLEN") = Double.NaN
            End If
            If _model.Hole.Surveyed IsNot Nothing Then
                .Parameters("LAB_SLEN") = _model.Hole.Surveyed.Length
            Else
                .Parameters("LAB_SLEN") = Double.NaN
            End If

            ' Both charge extremes are read only when the hole has at least one charge; otherwise
            ' the parameters are set to NaN.
            If _model.Hole.Charges IsNot Nothing AndAlso _model.Hole.Charges.Count > 0 Then
                .Parameters("LAB_MAXCT") = _model.MaximumChargeToe(True)
            Else
                .Parameters("LAB_MAXCT") = Double.NaN
            End If
            If _model.Hole.Charges IsNot Nothing AndAlso _model.Hole.Charges.Count > 0 Then
                .Parameters("LAB_MINCC") = _model.MinimumChargeCollar(True)
            Else
                .Parameters("LAB_MINCC") = Double.NaN
            End If

            ' The relative offset is measured from the inherited StartingRotationAngle and
            ' StartingHole settings of this header.
            .Parameters("LAB_RHCO") = _model.RelativeHorizontalCollarOffset(True, StartingRotationAngle, StartingHole)
            .Parameters("LAB_HCO") = _model.HorizontalCollarOffset(True)
            .Parameters("LAB_VCO") = _model.VerticalCollarOffset(True)
            .Parameters("LAB_HPO") = _model.HorizontalPivotOffset(True)
            .Parameters("LAB_VPO") = _model.VerticalPivotOffset(True)

            Dim primerDistances As List(Of Double) = _model.PrimerDistanceFromCollar(True)
            ' Unlike the deck lists above, a Nothing or empty primer list gives NaN here; only two
            ' or more distances become formatted text.
            If primerDistances IsNot Nothing AndAlso primerDistances.Count = 1 Then
                .Parameters("LAB_PDC") = primerDistances.First
            ElseIf primerDistances IsNot Nothing AndAlso primerDistances.Count > 1 Then
                .Parameters("LAB_PDC") = formatColumnValuesWithoutUnits(primerDistances)
            Else
                .Parameters("LAB_PDC") = Double.NaN
            End If
            primerDistances = _model.PrimerDistanceFromToe(True)
            If primerDistances IsNot Nothing AndAlso primerDistances.Count = 1 Then
                .Parameters("LAB_PDT") = primerDistances.First
            ElseIf primerDistances IsNot Nothing AndAlso primerDistances.Count > 1 Then
                .Parameters("LAB_PDT") = formatColumnValuesWithoutUnits(primerDistances)
            Else
                .Parameters("LAB_PDT") = Double.NaN
            End If

            .Parameters("LAB_VPD") = _model.VerticalPivotDistance(True)
            .Parameters("LAB_VPOF") = _model.VerticalPivotOffsetFromFloor(True)
            .Parameters("LAB_DELTAC") = _model.DeltaCollar(True)
            .Parameters("LAB_DELTAT") = _model.DeltaToe(True)
            .Parameters("LAB_DELTAL") = _model.DeltaLength(True)
        End With
    End Sub

    ''' <summary>
    ''' Function names are compared case-sensitively with the invariant culture. A name not matched
    ''' here leaves args.Result unset, so the call is left to NCalc's own function handling.
    ''' </summary>
    Private Sub handleCustomFunction(ByVal name As String, ByVal args As NCalc.FunctionArgs)
        Select Case True
            Case String.Compare(name, "LAB_EXPAND_SHIFT", False, System.Globalization.CultureInfo.InvariantCulture) = 0
                ' Each argument is evaluated and cast to Double; too few arguments or a value that
                ' cannot be cast throws, and EvaluateFormula catches it and returns the error
                ' text.
                Dim XY As Double = CType(args.Parameters(0).Evaluate(), Double)
                Dim Z As Double = CType(args.Parameters(1).Evaluate(), Double)
                Dim a0 As Double = CType(args.Parameters(2).Evaluate(), Double)
                Dim a1 As Double = CType(args.Parameters(3).Evaluate(), Double)
                Dim a2 As Double = CType(args.Parameters(4).Evaluate(), Double)
                ' The second argument is taken in degrees and turned into radians before the call:
                ' 90 becomes 90 * π / 180, about 1.5708. The other three arguments pass through
                ' unchanged.
                args.Result = ExpansionExpressionBuilder.calculateExpansionFactor(XY, Z * Math.PI / 180, a0, a1, a2)
                Return

            Case String.Compare(name, "Concat", False, System.Globalization.CultureInfo.InvariantCulture) = 0
                NCalcExtensions.Concat(args)
                Return

            Case String.Compare(name, "Select", False, System.Globalization.CultureInfo.InvariantCulture) = 0
                select_(args)
                Return

            Case String.Compare(name, "PivotDistanceTo", False, System.Globalization.CultureInfo.InvariantCulture) = 0
                PivotDistanceTo(args)
                Return

            Case String.Compare(name, "CollarHorizontalDistanceTo", False, System.Globalization.CultureInfo.InvariantCulture) = 0
                CollarHorizontalDistanceToPolyline(args)
        End Select
    End Sub

    ''' <summary>
    ''' Finds the project polyline whose Id equals the first argument exactly, intersects it with
    ''' the plane of the hole's ring, and returns the negated horizontal distance in that plane from
    ''' the hole collar to the first intersection point. A missing project chain or an unknown
    ''' polyline gives NaN.
    ''' </summary>
    Protected Sub CollarHorizontalDistanceToPolyline(args As NCalc.FunctionArgs)
        If _model?.Ring?.RingSet?.Scenario?.Project Is Nothing Then
            args.Result = Double.NaN
            Return
        End If
        'Note: Could we parse it as a string?
        Dim polylineName = CType(args.Parameters(0).Evaluate, String)

        ' Find the polyline
        Dim myPolyline = _model.Ring.RingSet.Scenario.Project.GetProjectPaths().FirstOrDefault(Function(p) p.Id = polylineName)
        If myPolyline Is Nothing Then
            args.Result = Double.NaN
            Return
        End If

        ' Get coordinate plane of ring
        Dim xy_plane As CoordinatePlane3 = _model.Ring.GetCoordinateSystem
        ' The ring coordinate system is cast to a plain Plane3 for the intersection test, while
        ' the horizontal distance below is still measured with the full coordinate plane.
        Dim hitLocations = Intersections.PolylineIntersectionPoints(CType(xy_plane, Plane3), New Polyline(myPolyline.points))
        Dim intersection = hitLocations.FirstOrDefault

        args.Result = -xy_plane.CalculateHorizontalDistance(_model.Hole.Collar, intersection)

    End Sub


    ''' <summary>
    ''' Returns the distance from the hole pivot to the named project polyline. The pivot is built
    ''' from the unit-converted pivot coordinates, and the result is NaN when there is no project,
    ''' no polyline with that Id, or any pivot coordinate that is NaN or infinite.
    ''' </summary>
    Protected Sub PivotDistanceTo(args As NCalc.FunctionArgs)
        ' Find the polyline
        Dim project As Project = _model?.Ring?.RingSet?.Scenario?.Project
        If project Is Nothing Then
            args.Result = Double.NaN
            Return
        End If

        Dim polylineName = CType(args.Parameters(0).Evaluate, String)
        Dim myPolyline = _model.Ring.RingSet.Scenario.Project.GetProjectPaths().FirstOrDefault(Function(p) p.Id = polylineName)
        Dim pivotpoint As Point3 = New Point3(_model.HolePivotX(True), _model.HolePivotY(True), _model.HolePivotZ(True))

        If myPolyline Is Nothing OrElse pivotpoint Is Nothing OrElse
            pivotpoint.x.IsNanOrInfinity OrElse pivotpoint.y.IsNanOrInfinity OrElse pivotpoint.z.IsNanOrInfinity Then
            args.Result = Double.NaN
            Return
        End If

        Dim distance As Double = myPolyline.DistanceTo(pivotpoint)
        args.Result = distance
    End Sub

    ''' <summary>
    ''' use the select function to return an element from a delimited list
    ''' </summary>
    ''' <param name="a">(string list, string delimiter, integer index)</param>
    Private Sub select_(ByVal a As NCalc.FunctionArgs)
        ' you always return a result
        ' the first parameter is a comma delimited string list
        Dim the_list As String = Nothing
        Dim delim As String = Nothing
        Dim item_index As Integer = 0
        Dim result As String = Nothing

        ' List to split
        If a.Parameters.Count = 0 Then
            a.Result = String.Empty
            Return
        End If

        ' List to split
        the_list = a.Parameters(0).Evaluate.ToString
        ' With fewer than three arguments the first argument's text is returned whole, so
        ' Select(x) and Select(x, ',') both yield x itself.
        If a.Parameters.Count < 3 Then
            ' assume no delimiters and index default
            a.Result = the_list
            Return
        End If
        ' The delimiter
        delim = a.Parameters(1).Evaluate.ToString
        item_index = 0
        ' An index that does not parse as an integer also yields the whole list rather than an
        ' error.
        If Integer.TryParse(a.Parameters(2).Evaluate.ToString, item_index) = False Then
            ' assume no delimiters and index default
            a.Result = the_list
            Return
        End If

        ' Every character of the delimiter string is a separator on its own, so a delimiter of ";
        ' " splits on both the semicolon and the space.
        Dim astring() As String = the_list.Split(delim.ToCharArray)

        result = the_list ' the default is the whole list
        ' For example Select('a,b,c', ',', 1) returns "b", while an index of 3 or -1 falls outside
        ' the three parts and returns the whole text 'a,b,c'.
        If item_index >= 0 AndAlso item_index < astring.Count Then ' asks can come from ncalc out of range
            result = astring(item_index)
        End If

        ' assign the result
        a.Result = result
    End Sub

    ''' <summary>
    ''' Format Right or left and keep the result as a number for conversion later
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="metric"></param>
    ''' <returns></returns>
    Public Function FormatLR(value As Double, metric As Boolean) As String
        Dim result As String = Nothing
        Dim value_converted = convert(value, metric)
        If value_converted < 0 Then
            result = "(-)"
        ElseIf value_converted > 0 Then
            result = "(+)"
        Else
            result = String.Empty
        End If
        Return formatColumnValue(Math.Abs(value_converted), result, metric)
    End Function

    ''' <summary>
    ''' True for the charge, deck, delay, sequence, explosive and primer fields, whose values come
    ''' from a hole's decks rather than from the hole itself; it reads Value directly, just as
    ''' ColumnValue does.
    ''' </summary>
    Public Function isPerDeck() As Boolean
        Select Case CType(Value, TableField)
            Case TableField.ChargeLength,
                 TableField.ChargeDiameter,
                 TableField.ChargeWeight,
                 TableField.Deck,
                 TableField.DeckFrom,
                 TableField.DeckTo,
                 TableField.Blast,
                 TableField.Delays,
                 TableField.StartDelay,
                 TableField.UniqueDelays,
                 TableField.Sequence,
                 TableField.Explosive,
                 TableField.PrimerCount,
                 TableField.PrimerDistanceFromToe,
                 TableField.PrimerFractionalDistanceFromCollar,
                 TableField.PrimerFractionalDistanceFromToe,
                 TableField.PrimerDistanceFromCollar
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Overrides Function ToString() As String
        ' Only a Nothing header text falls back to the localized hole data caption; an empty
        ' string is returned as it stands.
        Return If(_headerText Is Nothing, My.Resources.UI_Strings.str_Hole_Data, _headerText)
    End Function

    ''' <summary>
    ''' Builds the names of the properties a property grid may show for the given field: every field
    ''' starts from the inherited basic set, and the cases add rounding, unit, start, sequencing or
    ''' field-specific names. Fields in the first case, and fields named in no case such as HoleId
    ''' or HoleType, keep only the basic set.
    ''' </summary>
    Public Function GetAllowedProperties(column As TableField) As List(Of String)
        Dim allowed As List(Of String) = GetBasicProperties()

        Select Case column
            Case TableField.Deck, TableField.Breakthrough, TableField.Blast, TableField.Explosive,
                TableField.Blank, TableField.Sequence, TableField.PrimerCount, TableField.Ring, TableField.PrimerFractionalDistanceFromCollar, TableField.PrimerFractionalDistanceFromToe,
                TableField.HoleComment, TableField.StopeID, TableField.UniqueDetonatorNames,
                TableField.DelayNumber,
                TableField.RodCountByQuarter,
                TableField.ScenarioID,
                TableField.UniquePrimerNames
                ' No properties
            Case TableField.PivotIndex
                allowed.AddRange(GetSequencingProperties())
            Case TableField.Rotation, TableField.Tilt, TableField.RodCount,
                TableField.ApparentRotation,
                TableField.HoleAzimuth
                allowed.AddRange(GetRoundingProperties(False))
            Case TableField.CustomFormula
                allowed.AddRange(GetRoundingProperties(False))
                ' Only a custom formula column shows the CustomFormula property, so the formula
                ' text cannot be edited on any other kind of column.
                allowed.Add(CUSTOM_FORMULA_PROPERTY_IDENTIFIER)
            Case TableField.HoleLength,
                TableField.HoleDiameter,
                TableField.CollarOffset,
                TableField.ToeOffset,
                TableField.HorizontalCollarOffset,
                TableField.VerticalCollarOffset,
                TableField.HorizontalPivotOffset,
                TableField.VerticalPivotOffset,
                TableField.ChargeLength,
                TableField.ChargeDiameter,
                TableField.ChargeWeight,
                TableField.DeckFrom,
                TableField.DeckTo,
                TableField.HorizontalCollarOffsetLR,
                TableField.HorizontalPivotOffsetLR,
                TableField.CollarXYZ,
                TableField.CollarX,
                TableField.CollarY,
                TableField.CollarZ,
                TableField.ToeXYZ,
                TableField.ToeX,
                TableField.ToeY,
                TableField.ToeZ,
                TableField.PrimerDistanceFromCollar,
                TableField.PrimerDistanceFromToe,
                TableField.VerticalPivotDistance,
                TableField.VerticalPivotOffsetFromFloor,
                TableField.DeltaCollar,
                TableField.DeltaToe,
                TableField.DeltaLength,
                TableField.MinimumChargeCollar,
                TableField.MaximumChargeToe,
                TableField.SurveyedLength,
                TableField.PlannedLength,
                TableField.PivotXYZ,
                TableField.PivotX,
                TableField.PivotY,
                TableField.PivotZ
                allowed.AddRange(GetRoundingProperties(False))
                allowed.AddRange(GetUnitProperties())

            Case TableField.RelativeHorizontalCollarOffset
                allowed.AddRange(GetStartProperties())
                allowed.AddRange(GetRoundingProperties(False))
                allowed.AddRange(GetUnitProperties())

            Case TableField.DistanceBetweenPrimingPoints
                allowed.Add("PrimingPointsMode")
                allowed.AddRange(GetRoundingProperties(False))
                allowed.AddRange(GetUnitProperties())
            Case TableField.RemoteDrilling
                allowed.AddRange(GetRoundingProperties(False))
                allowed.AddRange(GetUnitProperties())
                ' Remote drilling is the only field that adds the units identifier on top of the
                ' unit property group.
                allowed.Add(UNITS_PROPERTY_IDENTIFIER)
            Case TableField.StartDelay,
                TableField.Delays,
                TableField.UniqueDelays
                allowed.Add(START_DELAY_PROPERTIES_IDENTIFIER)
        End Select

        Return allowed
    End Function


    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        ' Passing True skips this class's own ICustomTypeDescriptor, so the full property list
        ' comes straight from reflection; going through the custom descriptor here would call
        ' GetFilteredProperties again without end.
        Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building the collection from a one-slot array and removing that slot leaves an empty
        ' collection that still accepts Add.
        Dim profileProperties As PropertyDescriptorCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        profileProperties.RemoveAt(0)
        ' The allowed list is computed from the current ColumnValue, so changing the field changes
        ' which properties a property grid shows the next time it asks.
        Dim allowedNames As List(Of String) = GetAllowedProperties(ColumnValue)

        For Each d As PropertyDescriptor In properties
            ' Names are matched exactly, and the kept properties keep the order TypeDescriptor
            ' returned them in, not the order of the allowed list.
            If allowedNames.Contains(d.Name) Then
                profileProperties.Add(d)
            End If
        Next

        Return profileProperties
    End Function

    ''' <summary>
    ''' A design-time collection editor whose Add button only ever creates PerHoleTableHeader
    ''' columns, through the parameterless constructor, and whose Help button opens the ring table
    ''' column editor topic.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerHoleTableHeader)}
        End Function

        Protected Overrides Sub ShowHelp()
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_TABLE_COLUMN_EDITOR_WINDOW)
        End Sub
    End Class

    ''' <summary>
    ''' The integer values are what ColumnValue stores in Value, so existing numbers must keep their
    ''' meaning; the numbering jumps from 45 to 100, and new fields are appended after 123.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField As Integer
        <LocalizableDescription("str_Hole_Name")> HoleId = 0
        <LocalizableDescription("str_Hole_Length")> HoleLength = 1
        <LocalizableDescription("str_Hole_Diameter")> HoleDiameter = 2
        <LocalizableDescription("str_Rotation")> Rotation = 3
        <LocalizableDescription("str_Tilt")> Tilt = 4
        <LocalizableDescription("str_Collar_Offset")> CollarOffset = 5
        <LocalizableDescription("str_Toe_Offset")> ToeOffset = 6
        <LocalizableDescription("str_Rod_Count")> RodCount = 7
        <LocalizableDescription("str_Horizontal_Collar_Offset")> HorizontalCollarOffset = 8
        <LocalizableDescription("str_Vertical_Collar_Offset")> VerticalCollarOffset = 9
        <LocalizableDescription("str_Horizontal_Pivot_Offset")> HorizontalPivotOffset = 10
        <LocalizableDescription("str_Vertical_Pivot_Offset")> VerticalPivotOffset = 11
        <LocalizableDescription("str_Deck3")> Deck = 12
        <LocalizableDescription("str_Charge_Length")> ChargeLength = 13
        <LocalizableDescription("str_Charge_Diameter")> ChargeDiameter = 14
        <LocalizableDescription("str_Charge_Weight")> ChargeWeight = 15
        <LocalizableDescription("str_Breakthrough")> Breakthrough = 16
        <LocalizableDescription("str_Deck_From")> DeckFrom = 17
        <LocalizableDescription("str_Deck_To")> DeckTo = 18
        <LocalizableDescription("str_Blast")> Blast = 19
        <LocalizableDescription("str_Explosive")> Explosive = 20
        <LocalizableDescription("str_StartDelay")> StartDelay = 21
        <LocalizableDescription("str_Blank")> Blank = 22
        <LocalizableDescription("str_Sequence")> Sequence = 23
        <LocalizableDescription("str_Horizontal_Collar_Offset_LR")> HorizontalCollarOffsetLR = 24
        <LocalizableDescription("str_Horizontal_Pivot_Offset_LR")> HorizontalPivotOffsetLR = 25
        <LocalizableDescription("str_Collar_XYZ")> CollarXYZ = 26
        <LocalizableDescription("str_Collar3")> CollarX = 27
        <LocalizableDescription("str_Collar4")> CollarY = 28
        <LocalizableDescription("str_Collar5")> CollarZ = 29
        <LocalizableDescription("str_Toe_XYZ")> ToeXYZ = 30
        <LocalizableDescription("str_Toe3")> ToeX = 31
        <LocalizableDescription("str_Toe4")> ToeY = 32
        <LocalizableDescription("str_Toe5")> ToeZ = 33
        <LocalizableDescription("str_Primer_Count")> PrimerCount = 34
        <LocalizableDescription("str_Ring")> Ring = 35
        <LocalizableDescription("str_Primer_Distance_From_Collar")> PrimerDistanceFromCollar = 36
        <LocalizableDescription("str_Primer_Distance_From_Toe")> PrimerDistanceFromToe = 37
        <LocalizableDescription("str_Primer_Fractional_Distance_From")> PrimerFractionalDistanceFromCollar = 38
        <LocalizableDescription("str_Primer_Fractional_Distance_From_Toe")> PrimerFractionalDistanceFromToe = 39
        <LocalizableDescription("str_Custom_Formula")> CustomFormula = 40
        <LocalizableDescription("str_Hole_Comment")> HoleComment = 41
        <LocalizableDescription("str_Pivot_Height")> VerticalPivotDistance = 42
        <LocalizableDescription("str_Pivot_Height_Difference")> VerticalPivotOffsetFromFloor = 43
        <LocalizableDescription("str_Relative_Horizontal_Collar_Offset")> RelativeHorizontalCollarOffset = 44
        <LocalizableDescription("str_Apparent_Rotation")> ApparentRotation = 45
        <LocalizableDescription("str_Hole_Type")> HoleType = 100
        <LocalizableDescription("str_Delta_Collar")> DeltaCollar = 101
        <LocalizableDescription("str_Delta_Toe")> DeltaToe = 102
        <LocalizableDescription("str_Delta_Length")> DeltaLength = 103
        <LocalizableDescription("str_Stope_ID")> StopeID = 104
        <LocalizableDescription("str_Unique_Detonator_Names")> UniqueDetonatorNames = 105
        <LocalizableDescription("str_Delay_Number")> DelayNumber = 106
        <LocalizableDescription("str_Hole_Azimuth")> HoleAzimuth = 107
        <LocalizableDescription("str_Pivot_Index")> PivotIndex = 108
        <LocalizableDescription("str_Rod_Count_by_Quarter")> RodCountByQuarter = 109
        <LocalizableDescription("str_Scenario_ID")> ScenarioID = 110
        <LocalizableDescription("str_Minimum_Charge_Collar")> MinimumChargeCollar = 111
        <LocalizableDescription("str_Maximum_Charge_Toe")> MaximumChargeToe = 112
        <LocalizableDescription("str_Surveyed_Length")> SurveyedLength = 113
        <LocalizableDescription("str_Planned_Length")> PlannedLength = 114
        <LocalizableDescription("str_Distance_Between_Priming_Points")> DistanceBetweenPrimingPoints = 115
        <LocalizableDescription("str_Remote_Drilling_Distance")> RemoteDrilling = 116
        <LocalizableDescription("str_Unique_Primer_Names")> UniquePrimerNames = 117
        <LocalizableDescription("str_PivotXYZ")> PivotXYZ = 118
        <LocalizableDescription("str_PivotX")> PivotX = 119
        <LocalizableDescription("str_PivotY")> PivotY = 120
        <LocalizableDescription("str_PivotZ")> PivotZ = 121
        <LocalizableDescription("str_Delays")> Delays = 122
        <LocalizableDescription("str_UniqueDelays")> UniqueDelays = 123
    End Enum

#Region "ICustomTypeDescriptor impl"
    ''' <summary>
    ''' Each member of this interface passes True so TypeDescriptor falls back to plain reflection
    ''' for this object; only GetProperties differs, returning the filtered set, and
    ''' GetPropertyOwner names this header as the owner of every property.
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Both overloads go through the same filter, so a property grid asking with or without
        ' attributes sees the same allowed subset for the current field.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region
End Class
