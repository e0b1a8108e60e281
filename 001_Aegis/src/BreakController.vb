' Holds the inputs of a radial break calculation (hole diameter, spacing, burden, explosive, and
' rock with an optional custom static tensile strength) and recomputes the break model whenever
' one of them changes. Public setters store a value and then call UpdateCalculations. That method
' builds a main break model and its variations, takes the break radius from the selected
' variation, and then, per direction, either derives the overlap from the pattern or the pattern
' dimension from the overlap, as the two Calculate flags choose. Results are written back through
' private Set methods that raise notifications but do not start another pass. Rock and charge
' diameter reach the calculation through SetCurrentRock and SetChargeDiameter, which also refresh
' the read-only property panels.
Imports calmeZo.Aegis
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math
Imports UUBase.Extensions
Imports UUBase

Public Class BreakController
    Inherits AbstractCalculatorController

    ''' <summary>
    ''' Leaves every field at its default: no rock or explosive, zero dimensions, and both Calculate
    ''' flags True. IsEmpty compares against an instance built this way.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>The radial break calculator as a saved workbook kept it.</summary>
    Public Sub New(holeDiameter As Double, spacing As Double, burden As Double, explosive As Explosive,
                   calculateSpacingOverlap As Boolean, calculateBurdenOverlap As Boolean, spacingOverlap As Double, burdenOverlap As Double,
                   rock As Rock, useCustomSTS As Boolean, customSTS As Double, selectedVariationIndex As Integer,
                   strengthVariationController As StrengthVariationGridController, comments As String, name As String)
        ' A non-null controller is kept; otherwise the StrengthVariationController getter creates
        ' one on first use.
        If strengthVariationController IsNot Nothing Then _strengthVariationController = strengthVariationController
        Me.HoleDiameter = holeDiameter
        Me.Spacing = spacing
        Me.Burden = burden
        ' The Calculate flags are set before the overlaps so that the SpacingOverlap and
        ' BurdenOverlap setters know whether to rebuild the pattern from the stored overlap.
        Me.CalculateSpacingOverlap = calculateSpacingOverlap
        Me.CalculateBurdenOverlap = calculateBurdenOverlap
        Me.SpacingOverlap = spacingOverlap
        Me.BurdenOverlap = burdenOverlap
        ' Explosive and rock come after the pattern, so the recalculations they trigger already
        ' see the saved dimensions.
        SetDatabaseExplosive(explosive)
        SetDatabaseRock(rock)
        ' These two must follow SetDatabaseRock. That call copies the rock's own strength into the
        ' custom value and turns the custom flag off, so setting them earlier would have them
        ' overwritten.
        Me.UseCustomStaticTensileStrength = useCustomSTS
        SetCustomStaticTensileStrength(customSTS)
        ' Set last so the variation list built by the earlier passes exists. The setter
        ' recalculates only when the index differs from 0, the value every earlier pass used.
        Me.SelectedBreakModelVariationIndex = selectedVariationIndex
        Me.Comments = comments
        Me.Name = name
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Shared label text read from the UI resource strings.
    ''' </summary>
    Public Shared Title As String = My.Resources.UI_Strings.str_Radial_Break

    ''' <summary>
    ''' Follows HoleDiameter through SetChargeDiameter. Clear copies it from the hole diameter
    ''' directly.
    ''' </summary>
    Private _chargeDiameter As Double
    Public ReadOnly Property ChargeDiameter() As Double
        Get
            Return _chargeDiameter
        End Get
    End Property

    ''' <summary>
    ''' The radial break of the selected variation's equivalent pattern, or NaN when no variation is
    ''' selected. It is 0 before the first calculation.
    ''' </summary>
    Private _breakRadius As Double
    ''' <summary>Raised with PropertyChanged: the break radius box follows it (Mono's bindings follow a property's own Changed event).</summary>
    Public Event BreakRadiusChanged As EventHandler
    ''' <summary>Raised with PropertyChanged too: the pattern's boxes follow these, their values and whether they show.</summary>
    Public Event CalculateSpacingOverlapChanged As EventHandler
    Public Event CalculateBurdenOverlapChanged As EventHandler
    Public Event SpacingChanged As EventHandler
    Public Event BurdenChanged As EventHandler
    Public Event SpacingOverlapChanged As EventHandler
    Public Event BurdenOverlapChanged As EventHandler
    Public Event SBRatioChanged As EventHandler
    Public ReadOnly Property BreakRadius As Double
        Get
            Return _breakRadius
        End Get
    End Property
#End Region

#Region "PROPERTY ID CONSTANTS"
    ''' <summary>
    ''' Property names passed to OnPropertyChanged; each one matches the public member it reports.
    ''' </summary>
    Public Const PI_CHARGE_DIAMETER As String = "ChargeDiameter"
    Public Const PI_BREAK_RADIUS As String = "BreakRadius"

#Region "INPUT BREAK PARAMETERS"

#Region "Rock Properties"
    ''' <summary>
    ''' The rock last built by RockFactory. SetCurrentRock compares against it to skip the update
    ''' when a rebuilt rock is equal.
    ''' </summary>
    Private _currentRock As Rock
#End Region

#Region "Alternative Models"
    ''' <summary>
    ''' Rebuilt from the main model on each UpdateCalculations, and Nothing when there is no main
    ''' model. Entries are picked by position, so SelectedBreakModelVariationIndex refers to
    ''' enumeration order.
    ''' </summary>
    Private _breakModelVariations As Dictionary(Of String, BreakModel2)
#End Region

#Region "BurdenSpacingOverlap Variables"

    ''' <summary>
    ''' Built by UpdatePrivateFields from the current pattern, rock and loaded explosive.
    ''' UnitChargeValues is filled from it.
    ''' </summary>
    Private _mainBreakModel As BreakModel2

    Private _strengthVariationController As StrengthVariationGridController
    Private _currentRockProperties As RockReadonlyController
    Private _explosiveProperties As ExplosiveReadonlyController
    Private _unitChargeValues As UnitChargeCalculatedValues

    ''' <summary>
    ''' When True, the rock used in calculations takes _customStaticTensileStrength instead of the
    ''' database rock's value.
    ''' </summary>
    Protected _useCustomStaticTensileStrength As Boolean
    Public Const PI_ROCK_USE_CUSTOM_STS As String = "UseCustomStaticTensileStrength"

    ' Both start True: without a break radius spacing and burden are the inputs (see AllowOverlapEdits).
    Private _calculateSpacingOverlap As Boolean = True
    Public Const PI_CALCULATE_SPACING_OVERLAP As String = "CalculateSpacingOverlap"

    Private _calculateBurdenOverlap As Boolean = True
    Public Const PI_CALCULATE_BURDEN_OVERLAP As String = "CalculateBurdenOverlap"

    ''' <summary>
    ''' Follows whether a break radius exists; only SetBreakRadius writes it.
    ''' </summary>
    Private _allowOverlapEdits As Boolean
    Public Const PI_ALLOW_OVERLAP_EDITS As String = "AllowOverlapEdits"

    ''' <summary>
    ''' True whenever the spacing-to-burden ratio is not effectively 1. Only the SBRatio setter
    ''' changes it internally.
    ''' </summary>
    Private _overlapStaggered As Boolean
    Public Const PI_OVERLAP_STAGGERED As String = "OverlapStaggered"

#End Region

    ''' <summary>
    ''' A position in _breakModelVariations. An out-of-range value makes
    ''' GetSelectedBreakModelVariation return Nothing and the break radius NaN.
    ''' </summary>
    Private _selectedBreakModelVariationIndex As Integer
    Public Const PI_SELECTED_BREAK_MODEL_VARIATION_INDEX As String = "SelectedBreakModelVariationIndex"

    ''' <summary>
    ''' After SetDatabaseRock this holds the rock's own strength, or NaN with no rock, until a
    ''' custom value replaces it.
    ''' </summary>
    Private _customStaticTensileStrength As Double
    Public Const PI_ROCK_STATIC_TENSILE_STRENGTH As String = "StaticTensileStrength"

    Private _spacingOverlap As Double
    Public Const PI_SPACING_OVERLAP As String = "SpacingOverlap"

    Private _burdenOverlap As Double
    Public Const PI_BURDEN_OVERLAP As String = "BurdenOverlap"

    Protected _spacing As Double
    Public Const PI_SPACING As String = "Spacing"

    Protected _burden As Double
    Public Const PI_BURDEN As String = "Burden"

    Private _sbRatio As Double
    Public Const PI_SB_RATIO As String = "SBRatio"

    Private _holeDiameter As Double
    Public Const PI_HOLE_DIAMETER As String = "HoleDiameter"

#End Region
#End Region

#Region "Database Objects"
    Private _databaseRock As Rock
    Protected _selectedExplosive As Explosive
#End Region

#Region "Rock Properties"
    ''' <summary>
    ''' Built fresh on each call from the database explosive at the current charge diameter, so it
    ''' reflects the latest HoleDiameter.
    ''' </summary>
    Public Function GetLoadedExplosive() As LoadedExplosive
        Return LoadedExplosiveFactory.ConstructLoadedExplosive(_selectedExplosive, _chargeDiameter)
    End Function

    ''' <summary>
    ''' Built fresh from the database rock, and applies the custom strength only while the custom
    ''' flag is on.
    ''' </summary>
    Public Function GetCurrentRock() As Rock
        Return RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength)
    End Function

#Region "Explosive Properties"
    Public Function GetDatabaseExplosive() As Explosive
        Return _selectedExplosive
    End Function
#End Region
#End Region

#Region "Calculated Variables"
    Public Function GetDatabaseRock() As Rock
        Return _databaseRock
    End Function

    Public Function GetBreakModelVariations() As Dictionary(Of String, BreakModel2)
        Return _breakModelVariations
    End Function

    Public Function GetMainBreakModel() As BreakModel2
        Return _mainBreakModel
    End Function

    ''' <summary>
    ''' Example: with three variations, index 2 returns the third entry's model, while index 3 or -1
    ''' returns Nothing.
    ''' </summary>
    Public Function GetSelectedBreakModelVariation() As BreakModel2
        If _breakModelVariations Is Nothing Then Return Nothing
        If _selectedBreakModelVariationIndex >= _breakModelVariations.Count Then Return Nothing
        If _selectedBreakModelVariationIndex < 0 Then Return Nothing
        Return _breakModelVariations.ElementAt(_selectedBreakModelVariationIndex).Value
    End Function

    ''' <summary>
    ''' Reads the public values, so the pattern includes any spacing or burden just derived from
    ''' overlaps.
    ''' </summary>
    Public Function GetBasicPattern() As BasicPattern
        Return BasicPatternFactory.CreateBasicPattern(HoleDiameter, Spacing, Burden)
    End Function

    Public Function GetCustomStaticTensileStrength() As Double
        Return _customStaticTensileStrength
    End Function
#End Region

#Region "Controllers"
    ''' <summary>
    ''' Created on first access unless the constructor supplied one.
    ''' </summary>
    Public ReadOnly Property StrengthVariationController As StrengthVariationGridController
        Get
            If _strengthVariationController Is Nothing Then _strengthVariationController = New StrengthVariationGridController()
            Return _strengthVariationController
        End Get
    End Property

    ''' <summary>
    ''' The read-only rock panel, refreshed by SetCurrentRock.
    ''' </summary>
    Public ReadOnly Property CurrentRockProperties As RockReadonlyController
        Get
            If _currentRockProperties Is Nothing Then _currentRockProperties = New RockReadonlyController()
            Return _currentRockProperties
        End Get
    End Property

    ''' <summary>
    ''' Refreshed by SetDatabaseExplosive and SetChargeDiameter.
    ''' </summary>
    Public ReadOnly Property ExplosiveProperties As ExplosiveReadonlyController
        Get
            If _explosiveProperties Is Nothing Then _explosiveProperties = New ExplosiveReadonlyController()
            Return _explosiveProperties
        End Get
    End Property

    ''' <summary>
    ''' Filled from the main break model at the end of each UpdateCalculations.
    ''' </summary>
    Public ReadOnly Property UnitChargeValues As UnitChargeCalculatedValues
        Get
            If _unitChargeValues Is Nothing Then _unitChargeValues = New UnitChargeCalculatedValues()
            Return _unitChargeValues
        End Get
    End Property
#End Region

    Public Property UseCustomStaticTensileStrength As Boolean
        Get
            Return _useCustomStaticTensileStrength
        End Get
        Set(value As Boolean)
            If _useCustomStaticTensileStrength = value Then Return
            ' Toggling rebuilds the rock below, and SetCurrentRock recalculates when the rebuilt
            ' rock differs.
            _useCustomStaticTensileStrength = value

            ' set rock using current input
            SetCurrentRock(RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))

            ' Both names are raised because the StaticTensileStrength getter switches its source
            ' with this flag.
            OnPropertyChanged(PI_ROCK_USE_CUSTOM_STS)
            OnPropertyChanged(PI_ROCK_STATIC_TENSILE_STRENGTH)
        End Set
    End Property

    Public Property CalculateSpacingOverlap As Boolean
        Get
            Return _calculateSpacingOverlap
        End Get
        Set(value As Boolean)
            If _calculateSpacingOverlap = value Then Return
            ' True means the overlap is computed from the spacing; False means the spacing is
            ' computed from the overlap. Nothing is recalculated here, so the new mode takes
            ' effect on the next UpdateCalculations.
            _calculateSpacingOverlap = value

            OnPropertyChanged(PI_CALCULATE_SPACING_OVERLAP)
            RaiseEvent CalculateSpacingOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property CalculateBurdenOverlap As Boolean
        Get
            Return _calculateBurdenOverlap
        End Get
        Set(value As Boolean)
            If _calculateBurdenOverlap = value Then Return
            ' Same rule as CalculateSpacingOverlap, for the burden direction.
            _calculateBurdenOverlap = value

            OnPropertyChanged(PI_CALCULATE_BURDEN_OVERLAP)
            RaiseEvent CalculateBurdenOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property AllowOverlapEdits As Boolean
        Get
            Return _allowOverlapEdits
        End Get
        Private Set(value As Boolean)
            ' Only SetBreakRadius writes this.
            If _allowOverlapEdits = value Then Return
            _allowOverlapEdits = value

            ' Turning edits off forces both Calculate flags True, which makes spacing and burden
            ' the inputs again in UpdateCalculations.
            If Not _allowOverlapEdits Then
                CalculateBurdenOverlap = True
                CalculateSpacingOverlap = True
            End If

            OnPropertyChanged(PI_ALLOW_OVERLAP_EDITS)
        End Set
    End Property

    Public Property OverlapStaggered As Boolean
        Get
            Return _overlapStaggered
        End Get
        Set(value As Boolean)
            If value = _overlapStaggered Then Return
            _overlapStaggered = value

            OnPropertyChanged(PI_OVERLAP_STAGGERED)
        End Set
    End Property

    Public Property SelectedBreakModelVariationIndex() As Integer
        Get
            Return _selectedBreakModelVariationIndex
        End Get
        Set(ByVal value As Integer)
            If _selectedBreakModelVariationIndex = value Then Return
            _selectedBreakModelVariationIndex = value
            OnPropertyChanged(PI_SELECTED_BREAK_MODEL_VARIATION_INDEX)
            ' Recalculates so that the break radius comes from the newly chosen variation. The
            ' notification is raised before the results change.
            UpdateCalculations()
        End Set
    End Property

    Public Property StaticTensileStrength As Double
        Get
            ' Example: with the custom flag on and a custom value of 5, this returns 5 even with
            ' no rock. With the flag off it returns the database rock's value, or NaN when there
            ' is no rock.
            If _useCustomStaticTensileStrength OrElse _databaseRock IsNot Nothing Then
                Return If(_useCustomStaticTensileStrength, _customStaticTensileStrength, _databaseRock.StaticTensileStrength)
            End If
            Return Double.NaN
        End Get
        Set(value As Double)
            ' Writes are ignored while the custom flag is off, which leaves the rock's own value
            ' in place.
            If _useCustomStaticTensileStrength = False Then Return
            SetCustomStaticTensileStrength(value)
            OnPropertyChanged(PI_ROCK_STATIC_TENSILE_STRENGTH) ' Rock Properties
        End Set
    End Property

    Public Property SpacingOverlap As Double
        Get
            Return _spacingOverlap
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_spacingOverlap, 0.00001) Then Return

            Dim overlapCalculatorModel As OverlapCalculatorModel
            _spacingOverlap = value
            ' When spacing is derived from the overlap, the new overlap is turned into a pattern
            ' spacing and assigned through the public Spacing setter, which recalculates.
            ' Otherwise the value is only stored, and the next pass replaces it with the overlap
            ' computed from the pattern.
            If CalculateSpacingOverlap = False Then
                overlapCalculatorModel = New OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
                Spacing = overlapCalculatorModel.PatternSpacing
            End If
            OnPropertyChanged(PI_SPACING_OVERLAP)
            RaiseEvent SpacingOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BurdenOverlap As Double
        Get
            Return _burdenOverlap
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_burdenOverlap, 0.00001) Then Return
            Dim overlapCalculatorModel As OverlapCalculatorModel
            _burdenOverlap = value
            ' Mirrors SpacingOverlap for the burden direction; only the burden is rebuilt here.
            If CalculateBurdenOverlap = False Then
                overlapCalculatorModel = New OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
                Burden = overlapCalculatorModel.PatternBurden
            End If
            OnPropertyChanged(PI_BURDEN_OVERLAP)
            RaiseEvent BurdenOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property Spacing As Double
        Get
            Return _spacing
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_spacing, 0.00001) Then Return
            _spacing = value
            ' Recalculates before notifying, so listeners see the updated overlaps. When
            ' CalculateSpacingOverlap is False, this pass may overwrite _spacing through
            ' SetSpacing with the spacing derived from the overlap.
            UpdateCalculations()
            OnPropertyChanged(PI_SPACING)
            RaiseEvent SpacingChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property Burden As Double
        Get
            Return _burden
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_burden, 0.00001) Then Return
            _burden = value
            ' Same order as Spacing. With CalculateBurdenOverlap False, the pass may replace
            ' _burden through SetBurden.
            UpdateCalculations()
            OnPropertyChanged(PI_BURDEN)
            RaiseEvent BurdenChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property SBRatio As Double
        Get
            Return _sbRatio
        End Get
        Protected Set(value As Double)
            ' Within this class it is set only by UpdateCalculations.
            If value.EffectivelyEquals(_sbRatio, 0.00001) Then Return
            _sbRatio = value
            ' Example: a ratio of 1 gives OverlapStaggered False, and a ratio of 1.5 gives True.
            OverlapStaggered = Not _sbRatio.EffectivelyEquals(1, 0.00001)
            OnPropertyChanged(PI_SB_RATIO)
            RaiseEvent SBRatioChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property HoleDiameter As Double
        Get
            Return _holeDiameter
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_holeDiameter, 0.00001) Then Return
            _holeDiameter = value
            ' The charge diameter is taken as equal to the hole diameter. It must change before
            ' UpdateCalculations because GetLoadedExplosive reads it.
            SetChargeDiameter(_holeDiameter)
            UpdateCalculations()
            OnPropertyChanged(PI_HOLE_DIAMETER)
        End Set
    End Property

#Region "Database Objects"
    Public Sub SetDatabaseRock(value As Rock)
        If Object.Equals(_databaseRock, value) Then Return
        _databaseRock = value
        ' Choosing a rock resets the custom strength to the rock's own value (NaN for no rock) and
        ' turns the custom flag off.
        SetCustomStaticTensileStrength(If(_databaseRock Is Nothing, Double.NaN, _databaseRock.StaticTensileStrength))
        UseCustomStaticTensileStrength = False
        ' Rebuilds the rock once more in case the two calls above returned early on unchanged
        ' values while the database rock itself changed.
        SetCurrentRock(RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
    End Sub

    Public Sub SetDatabaseExplosive(value As Explosive)
        If Object.Equals(_selectedExplosive, value) Then Return
        _selectedExplosive = value
        ' The panel receives the database explosive first, then the loaded explosive at the
        ' current charge diameter.
        ExplosiveProperties.Update(_selectedExplosive)
        ExplosiveProperties.Update(GetLoadedExplosive())
        UpdateCalculations()
    End Sub

#End Region

    Public Overrides Sub UpdateCalculations()
        Dim overlapCalculatorModel As OverlapCalculatorModel

        ' The main model and its variations are rebuilt from a freshly constructed pattern, rock
        ' and loaded explosive.
        UpdatePrivateFields(GetBasicPattern(), GetCurrentRock(), GetLoadedExplosive())
        ' No selected variation gives a NaN break radius. That turns AllowOverlapEdits off and
        ' forces both Calculate flags True.
        SetBreakRadius(If(GetSelectedBreakModelVariation() Is Nothing, Double.NaN, GetSelectedBreakModelVariation().PatternBreakEquivalentPattern.RadialBreak))
        ' The model receives both flags and the current values; for each direction, the flag
        ' decides which output is kept.
        overlapCalculatorModel = New OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
        ' The write-back uses the private Set methods, which notify but do not call
        ' UpdateCalculations, so this pass does not restart itself.
        If _calculateBurdenOverlap Then
            SetBurdenOverlap(overlapCalculatorModel.BurdenOverlap)
        Else
            SetBurden(overlapCalculatorModel.PatternBurden)
        End If
        If _calculateSpacingOverlap Then
            SetSpacingOverlap(overlapCalculatorModel.SpacingOverlap)
        Else
            SetSpacing(overlapCalculatorModel.PatternSpacing)
        End If

        UnitChargeValues.UpdateUnitChargeValues(GetMainBreakModel())

        ' Computed from a new pattern so that it includes any spacing or burden just written back;
        ' NaN when no pattern is built.
        SBRatio = If(GetBasicPattern() IsNot Nothing, GetBasicPattern().SpacingToBurdenRatio, Double.NaN)
        MyBase.UpdateCalculations()
    End Sub

    Public Sub Clear()
        ' Fields are reset directly rather than through setters, so no per-field events or
        ' recalculations run, and one UpdateCalculations at the end refreshes the results. Hole
        ' diameter, spacing, burden, overlaps and the Calculate flags keep their values.
        _chargeDiameter = _holeDiameter

        _selectedExplosive = Nothing
        _databaseRock = Nothing
        _currentRock = Nothing
        _customStaticTensileStrength = Double.NaN

        _comments = String.Empty

        ' Clears the existing controller, creating it here if none exists yet.
        StrengthVariationController.Clear()

        OnPropertyChanged(PI_COMMENTS)
        OnPropertyChanged(PI_CHARGE_DIAMETER)
        UpdateCalculations()
    End Sub

#Region "Private Methods"
    Private Sub SetBreakRadius(ByVal value As Double)
        If value.EffectivelyEquals(_breakRadius, 0.00001) Then Return
        _breakRadius = value
        ' Any radius other than NaN allows overlap edits.
        AllowOverlapEdits = Not Double.IsNaN(_breakRadius)
        OnPropertyChanged(PI_BREAK_RADIUS)
        RaiseEvent BreakRadiusChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub UpdatePrivateFields(ByVal basicPattern As BasicPattern, ByVal rock As Rock, ByVal explosive As LoadedExplosive)
        ' A Nothing model leaves no variations, so GetSelectedBreakModelVariation then returns
        ' Nothing.
        _mainBreakModel = BreakModelFactory.ConstructBreakModel(basicPattern, rock, explosive)

        If _mainBreakModel Is Nothing Then
            _breakModelVariations = Nothing
        Else
            _breakModelVariations = BreakModel2.VaryingBreakModels(_mainBreakModel)
        End If

    End Sub

    Private Sub SetSpacingOverlap(value As Double)
        ' Used by UpdateCalculations to write a result. Unlike the public SpacingOverlap setter,
        ' it never recomputes the spacing or recalculates.
        If value.EffectivelyEquals(_spacingOverlap, 0.00001) Then Return
        _spacingOverlap = value
        OnPropertyChanged(PI_SPACING_OVERLAP)
        RaiseEvent SpacingOverlapChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub SetBurdenOverlap(ByVal value As Double)
        ' The burden counterpart of SetSpacingOverlap.
        If value.EffectivelyEquals(_burdenOverlap, 0.00001) Then Return
        _burdenOverlap = value
        OnPropertyChanged(PI_BURDEN_OVERLAP)
        RaiseEvent BurdenOverlapChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub SetSpacing(value As Double)
        ' Unlike the public Spacing setter, this does not call UpdateCalculations.
        If value.EffectivelyEquals(_spacing, 0.00001) Then Return
        _spacing = value
        OnPropertyChanged(PI_SPACING)
        RaiseEvent SpacingChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub SetBurden(ByVal value As Double)
        ' Unlike the public Burden setter, this does not call UpdateCalculations.
        If value.EffectivelyEquals(_burden, 0.00001) Then Return
        _burden = value
        OnPropertyChanged(PI_BURDEN)
        RaiseEvent BurdenChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub SetChargeDiameter(value As Double)
        If value.EffectivelyEquals(_chargeDiameter, 0.00001) Then Return

        ' Called only from HoleDiameter, which runs the recalculation afterwards.
        _chargeDiameter = value

        ExplosiveProperties.Update(GetLoadedExplosive()) 'update the loaded explosive used for calculations
        OnPropertyChanged(PI_CHARGE_DIAMETER)
    End Sub

    Private Sub SetCustomStaticTensileStrength(ByVal value As Double)
        ' Uses a tighter tolerance, 0.000001, than the other setters.
        If DoubleHelper.DoubleEquals(value, _customStaticTensileStrength, 0.000001) Then Return

        _customStaticTensileStrength = value
        ' The rock is rebuilt even when the custom flag is off, and SetCurrentRock then decides
        ' whether a recalculation is needed.
        SetCurrentRock(RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
        OnPropertyChanged(PI_ROCK_STATIC_TENSILE_STRENGTH)
    End Sub

    Private Sub SetCurrentRock(ByVal value As Rock)
        ' Equal rocks stop here, which keeps repeated rebuilds of the same rock from
        ' recalculating. A new rock refreshes the panel and recalculates.
        If Object.Equals(_currentRock, value) Then Return
        _currentRock = value
        CurrentRockProperties.Update(_currentRock)
        UpdateCalculations()
    End Sub

#End Region

    Public Function isSBRatioValid() As Boolean
        ' Example: no ratio yet (NaN or 0) passes, 1.25 passes, and 0.8 fails.
        Return SBRatio.isNanOrZero OrElse SBRatio >= 1
    End Function

#Region "Custom Inputs"

    Private _explosiveValidation As ExplosiveValidationObject
    Public ReadOnly Property ExplosiveValidation As ExplosiveValidationObject
        Get
            If _explosiveValidation Is Nothing Then _explosiveValidation = New ExplosiveValidationObject()
            Return _explosiveValidation
        End Get
    End Property

    Public Function getExplosiveErrorMessage() As String

        Dim errorMessage As String
        ' Checks the database explosive as chosen, while the rock message below checks the rock
        ' with any custom strength applied.
        Dim validationMessage As String = ExplosiveValidation.getErrorMessage(_selectedExplosive, True)

        ' A valid explosive gives an empty string instead of the appended resource text.
        If Not String.IsNullOrEmpty(validationMessage) Then
            errorMessage = String.Format("{0} {1}", validationMessage, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the1)
        Else
            Return String.Empty
        End If

        Return errorMessage
    End Function

    Public Function isExplosiveValid() As Boolean
        Return ExplosiveValidation.isValid(_selectedExplosive, False)
    End Function

    Private _rockValidation As RockValidationObject
    Public ReadOnly Property RockValidation As RockValidationObject
        Get
            If _rockValidation Is Nothing Then _rockValidation = New RockValidationObject(True, True, True, True, False, False, False)
            Return _rockValidation
        End Get
    End Property

    Public Function getRockErrorMessage() As String
        Dim errorMessage As String
        ' GetCurrentRock is used, so a custom static tensile strength is the value that gets
        ' checked.
        Dim validationMessage As String = RockValidation.getErrorMessage(GetCurrentRock(), True)

        If Not String.IsNullOrEmpty(validationMessage) Then
            errorMessage = String.Format("{0} {1}", validationMessage, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the)
        Else
            Return String.Empty
        End If

        Return errorMessage
    End Function

    Public Function isRockValid() As Boolean
        Return RockValidation.isValid(GetCurrentRock(), False)
    End Function

    Public Function getHoleDiameterInputMessage(critical_diameter_with_unit As String) As String
        ' Uses ChargeDiameter, which equals the hole diameter once HoleDiameter has been set.
        Return HoleDiameterValidationObject.getErrorMessage(ChargeDiameter, _selectedExplosive, critical_diameter_with_unit)
    End Function

    Public Function isHoleDiameterValid() As Boolean
        Return HoleDiameterValidationObject.isValid(ChargeDiameter, _selectedExplosive)
    End Function

#End Region

    Public Function IsDataEquivalent(ByVal other As BreakController) As Boolean
        ' Compares the inputs and the overlaps, not calculated outputs such as BreakRadius or
        ' SBRatio. Doubles match within 0.00001.
        If other Is Nothing Then Return False
        If Me Is other Then Return True

        If Not ChargeDiameter.EffectivelyEquals(other.ChargeDiameter, 0.00001) Then Return False
        If Not Spacing.EffectivelyEquals(other.Spacing, 0.00001) Then Return False
        If Not Burden.EffectivelyEquals(other.Burden, 0.00001) Then Return False
        If Not SpacingOverlap.EffectivelyEquals(other.SpacingOverlap, 0.00001) Then Return False
        If Not BurdenOverlap.EffectivelyEquals(other.BurdenOverlap, 0.00001) Then Return False

        If CalculateSpacingOverlap <> other.CalculateSpacingOverlap Then Return False
        If CalculateBurdenOverlap <> other.CalculateBurdenOverlap Then Return False

        ' Xor catches one side being Nothing while the other is not. After it both are Nothing or
        ' both are set, so Equals is called only on a non-null rock.
        If (GetDatabaseRock() Is Nothing Xor other.GetDatabaseRock() Is Nothing) Then Return False
        If GetDatabaseRock() IsNot Nothing AndAlso Not GetDatabaseRock().Equals(other.GetDatabaseRock()) Then Return False

        If (GetDatabaseExplosive() Is Nothing Xor other.GetDatabaseExplosive() Is Nothing) Then Return False
        If GetDatabaseExplosive() IsNot Nothing AndAlso Not GetDatabaseExplosive().Equals(other.GetDatabaseExplosive()) Then Return False

        If UseCustomStaticTensileStrength <> other.UseCustomStaticTensileStrength Then Return False
        If GetCustomStaticTensileStrength().EffectivelyEquals(other.GetCustomStaticTensileStrength(), 0.00001) = False Then Return False

        If Comments <> other.Comments Then Return False
        ' Both getters create a controller if one is missing, so neither side is Nothing here.
        If Not StrengthVariationController.IsDataEquivalent(other.StrengthVariationController) Then Return False

        'selected variation index
        If SelectedBreakModelVariationIndex <> other.SelectedBreakModelVariationIndex Then Return False

        Return True
    End Function

    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            ' Empty means equivalent to a freshly constructed controller, so any input that
            ' differs from the defaults makes this False.
            Return IsDataEquivalent(New BreakController)
        End Get
    End Property
End Class
