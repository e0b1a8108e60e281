' Drives the break step of a blast design: it holds the pattern inputs (hole diameter, spacing,
' burden and the two overlaps), the chosen explosive and rock, and recomputes the break results
' whenever one of them changes. Public setters store a value only when it differs by more than a
' small tolerance, then call UpdateCalculations and raise a change notice. UpdateCalculations
' builds a basic pattern, a rock and a loaded explosive, constructs the main break model and its
' strength variations, and takes the selected variation's radial break as the break radius. An
' overlap calculator then either derives each overlap from spacing or burden, or derives spacing
' or burden from the overlap. Private SetCalculated* setters write those derived values back
' without recalculating, which keeps the cycle from recursing.
Imports UUBase
Imports calmeZo.Aegis.Base

Partial Public Class BreakStepController
    Inherits AbstractCalculatorController

    ''' <summary>
    ''' Shared display title for this step, read from the UI string resources.
    ''' </summary>
    Public Shared Title As String = My.Resources.UI_Strings.str_Radial_Break

    ''' <summary>
    ''' Leaves every field at its default (zeros, False, Nothing); IsEmpty compares against an
    ''' instance built this way, so these defaults are what counts as empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>The break step of the blast design workflow as a saved workbook kept it.</summary>
    Public Sub New(holeDiameter As Double, spacing As Double, burden As Double, calculateSpacingOverlap As Boolean, calculateBurdenOverlap As Boolean,
                   spacingOverlap As Double, burdenOverlap As Double, useCustomSTS As Boolean, customSTS As Double, selectedVariationIndex As Integer,
                   strengthVariationController As StrengthVariationGridController, comments As String, name As String)
        ' Replaces the lazily created grid controller only when one is supplied; otherwise the
        ' StrengthVariationController getter creates a fresh one on first use.
        If strengthVariationController IsNot Nothing Then _strengthVariationController = strengthVariationController
        ' Assigning through the public properties means each changed value runs
        ' UpdateCalculations, so the controller recalculates several times as the saved values
        ' arrive; hole diameter comes first so the charge diameter follows it.
        Me.HoleDiameter = holeDiameter
        Me.Spacing = spacing
        Me.Burden = burden
        Me.CalculateSpacingOverlap = calculateSpacingOverlap
        Me.CalculateBurdenOverlap = calculateBurdenOverlap
        ' The calculate flags are set before the overlaps, so an overlap in non-calculated mode
        ' immediately re-derives spacing or burden from the current break radius.
        Me.SpacingOverlap = spacingOverlap
        Me.BurdenOverlap = burdenOverlap
        ' The flag is set before the value so the rock rebuilt by SetCustomStaticTensileStrength
        ' already uses the right mode.
        Me.UseCustomStaticTensileStrength = useCustomSTS
        ' Calls the private setter, not the StaticTensileStrength property, so the saved value is
        ' kept even when the custom flag is False (the property setter ignores values in that
        ' case).
        SetCustomStaticTensileStrength(customSTS)
        ' Set last, so the final recalculation uses the saved strength variation.
        Me.SelectedBreakModelVariationIndex = selectedVariationIndex
        Me.Comments = comments
        Me.Name = name
    End Sub

#Region "  Local Member Variables  "

#Region "Pattern"

    ''' <summary>
    ''' Always equals the hole diameter: HoleDiameter's setter and Clear are the only places that
    ''' change it.
    ''' </summary>
    Private _chargeDiameter As Double

    Public ReadOnly Property ChargeDiameter As Double
        Get
            Return _chargeDiameter
        End Get
    End Property
    Public Const PI_CHARGE_DIAMETER As String = "ChargeDiameter"

    ''' <summary>
    ''' NaN when no strength variation is selected or no break model could be built; SetBreakRadius
    ''' uses that to switch overlap editing on or off.
    ''' </summary>
    Private _breakRadius As Double

    Public ReadOnly Property BreakRadius As Double
        Get
            Return _breakRadius
        End Get
    End Property
    Public Const PI_BREAK_RADIUS As String = "BreakRadius"

    ''' <summary>
    ''' Last rock handed to SetCurrentRock, kept to skip recalculation when a rebuilt rock is
    ''' unchanged; GetCurrentRock does not read it.
    ''' </summary>
    Private _currentRock As UUBase.Common.Core.Rock
    ''' <summary>
    ''' Keyed by variation name; GetSelectedBreakModelVariation picks an entry by its position in
    ''' enumeration order.
    ''' </summary>
    Private _breakModelVariations As Dictionary(Of String, UUBase.Common.Core.Break.BreakModel2)
    Private _mainBreakModel As UUBase.Common.Core.Break.BreakModel2

#End Region 'Pattern

#Region "Methods"

    ''' <summary>
    ''' Builds a new loaded explosive on each call from the selected explosive and the current
    ''' charge diameter.
    ''' </summary>
    Public Function GetLoadedExplosive() As UUBase.Common.Core.Break.LoadedExplosive
        Return UUBase.Common.Core.Break.LoadedExplosiveFactory.ConstructLoadedExplosive(_selectedExplosive, _chargeDiameter)
    End Function

    Public Function GetCurrentRock() As UUBase.Common.Core.Rock
        ' Builds a new rock on each call from the database rock, the custom flag and the custom
        ' strength, rather than returning the cached _currentRock.
        Return UUBase.Common.Core.RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength)
    End Function

    Public Function GetDatabaseExplosive() As UUBase.Common.Core.Explosive
        Return _selectedExplosive
    End Function

    Public Function GetBreakModelVariations() As Dictionary(Of String, UUBase.Common.Core.Break.BreakModel2)
        Return _breakModelVariations
    End Function

    ''' <summary>
    ''' The name of the index-th rock strength variation other than the mean (0 and 1 weaker, 2 and
    ''' 3 stronger), as BreakModel2.StrengthVariations names them; empty outside them.
    ''' </summary>
    Public Function GetBreakModelVariationName(index As Integer) As String
        ' Entries whose second item is exactly 1.0 are dropped and the index counts through the
        ' names that remain; with five entries, one of them at 1.0, indices 0 to 3 give names and
        ' -1 or 4 give the empty string.
        Dim names = UUBase.Common.Core.Break.BreakModel2.StrengthVariations.Where(Function(v) v.Item2 <> 1.0).Select(Function(v) v.Item1).ToList()
        Return If(index >= 0 AndAlso index < names.Count, names(index), String.Empty)
    End Function

    Public Function GetMainBreakModel() As UUBase.Common.Core.Break.BreakModel2
        Return _mainBreakModel
    End Function

    Public Function GetSelectedBreakModelVariation() As UUBase.Common.Core.Break.BreakModel2
        ' Returns Nothing when the variations were never built (no main model) or the saved index
        ' lies outside them, which UpdateCalculations turns into a NaN break radius.
        If _breakModelVariations IsNot Nothing AndAlso _selectedBreakModelVariationIndex < _breakModelVariations.Count AndAlso _selectedBreakModelVariationIndex >= 0 Then
            Dim result As KeyValuePair(Of String, UUBase.Common.Core.Break.BreakModel2) = _breakModelVariations.ElementAt(_selectedBreakModelVariationIndex)
            Return result.Value
        Else
            Return Nothing
        End If
    End Function

    Public Function GetBasicPattern() As UUBase.Common.Core.Break.BasicPattern
        ' Built from the current property values on each call; nothing is cached.
        Return UUBase.Common.Core.Break.BasicPatternFactory.CreateBasicPattern(HoleDiameter, Spacing, Burden)
    End Function

    Public Function GetCustomStaticTensileStrength() As Double
        Return _customStaticTensileStrength
    End Function

    Public Sub SetDatabaseExplosive(ByVal value As UUBase.Common.Core.Explosive)
        ' The shared Equals handles Nothing on either side, so clearing the explosive to Nothing
        ' is also detected as a change.
        If Not Equals(_selectedExplosive, value) Then
            _selectedExplosive = value
            ' The read-only display is refreshed twice: first with the raw explosive, then with
            ' the loaded explosive, which also depends on the charge diameter.
            ExplosiveProperties.Update(_selectedExplosive)
            ExplosiveProperties.Update(GetLoadedExplosive())
            UpdateCalculations()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes everything derived from the inputs and pushes the results into the overlap,
    ''' pattern, unit charge and error state.
    ''' </summary>
    Public Overrides Sub UpdateCalculations()
        UpdateBreakModels(GetBasicPattern(), GetCurrentRock(), GetLoadedExplosive())
        ' NaN when no variation is selected, so the radius (and through it AllowOverlapEdits)
        ' tracks whether a break model exists.
        SetBreakRadius(If(GetSelectedBreakModelVariation() Is Nothing, Double.NaN, GetSelectedBreakModelVariation.PatternBreakEquivalentPattern.RadialBreak))
        ' Built from the fields just updated; the two calculate flags tell the calculator which of
        ' each overlap/dimension pair to derive.
        Dim overlapCalc As New UUBase.Common.Core.Break.OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
        ' In calculated mode the burden overlap follows from burden and break radius; otherwise
        ' the burden follows from the user's overlap. The private setters skip UpdateCalculations,
        ' so this write-back does not loop.
        If CalculateBurdenOverlap Then
            SetCalculatedBurdenOverlap(overlapCalc.BurdenOverlap)
        Else
            SetCalculatedBurden(overlapCalc.PatternBurden)
        End If

        If CalculateSpacingOverlap Then
            SetCalculatedSpacingOverlap(overlapCalc.SpacingOverlap)
        Else
            SetCalculatedSpacing(overlapCalc.PatternSpacing)
        End If

        ' Receives the main model even when it is Nothing (no pattern, rock or explosive yet).
        UnitChargeValues.UpdateUnitChargeValues(GetMainBreakModel())
        ' Goes through the SBRatio setter, which also updates OverlapStaggered.
        SBRatio = If(GetBasicPattern() Is Nothing, Double.NaN, GetBasicPattern.SpacingToBurdenRatio)
        ' Sticky: once a main model has been built, errors stay shown for the rest of the
        ' controller's life, even if the inputs later become incomplete.
        _showErrors = _showErrors OrElse GetMainBreakModel() IsNot Nothing
        ' The form counts as complete exactly when a main break model exists.
        isFormCompleted = (GetMainBreakModel() IsNot Nothing)
        UpdateErrorMessage()
        ' Base recalculation runs last, after all local results and the error message are settled.
        MyBase.UpdateCalculations()
    End Sub

    ''' <summary>
    ''' Resets explosive, rock, custom strength, comments and the variation grid, but keeps hole
    ''' diameter, spacing, burden and overlaps; the charge diameter is realigned with the hole
    ''' diameter.
    ''' </summary>
    Public Sub Clear()
        _chargeDiameter = _holeDiameter

        _selectedExplosive = Nothing
        _databaseRock = Nothing
        _customStaticTensileStrength = Double.NaN
        ' Assigned directly instead of through SetCurrentRock, so no recalculation happens until
        ' the single UpdateCalculations at the end.
        _currentRock = GetCurrentRock()
        CurrentRockProperties.Update(_currentRock)
        ExplosiveProperties.Update(_selectedExplosive)
        ExplosiveProperties.Update(GetLoadedExplosive())

        _comments = String.Empty
        StrengthVariationController.Clear()
        ' Named notices with no matching property, raised for listeners that watch for these exact
        ' names.
        OnPropertyChanged("StrengthVariationControllerCleared")
        OnPropertyChanged("SelectedDatabaseExplosiveIndex")
        UpdateCalculations()
    End Sub

    Private Sub SetBreakRadius(ByVal value As Double)
        ' Values within 0.00001 of the current radius are treated as unchanged, so no notice is
        ' raised.
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _breakRadius, 0.00001) Then
            _breakRadius = value
            ' A NaN radius turns overlap editing off, and the AllowOverlapEdits setter then forces
            ' both calculate flags to True so overlaps are derived rather than spacing or burden.
            AllowOverlapEdits = Not Double.IsNaN(_breakRadius)
            OnPropertyChanged("BreakRadius")
        End If
    End Sub

    Private Sub UpdateBreakModels(ByVal pattern As UUBase.Common.Core.Break.BasicPattern, ByVal rock As UUBase.Common.Core.Rock, ByVal explosive As UUBase.Common.Core.Break.LoadedExplosive)
        ' The variations are built only from a non-null main model; otherwise both stay Nothing.
        _mainBreakModel = UUBase.Common.Core.Break.BreakModelFactory.ConstructBreakModel(pattern, rock, explosive)
        _breakModelVariations = If(_mainBreakModel Is Nothing, Nothing, UUBase.Common.Core.Break.BreakModel2.VaryingBreakModels(_mainBreakModel))
    End Sub

    ''' <summary>
    ''' Unlike the public SpacingOverlap setter, this writes the field and notifies without
    ''' recomputing spacing or calling UpdateCalculations; it is meant for results coming out of
    ''' UpdateCalculations.
    ''' </summary>
    Private Sub SetCalculatedSpacingOverlap(ByVal value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _spacingOverlap, 0.00001) Then
            _spacingOverlap = value
            OnPropertyChanged("SpacingOverlap")
        End If
    End Sub

    ''' <summary>
    ''' Write-back for a calculated burden overlap; like the other SetCalculated* methods it does
    ''' not recalculate.
    ''' </summary>
    Private Sub SetCalculatedBurdenOverlap(ByVal value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _burdenOverlap, 0.00001) Then
            _burdenOverlap = value
            OnPropertyChanged("BurdenOverlap")
        End If
    End Sub

    ''' <summary>
    ''' Write-back for a spacing derived from the spacing overlap; bypasses the public Spacing
    ''' setter so UpdateCalculations is not re-entered.
    ''' </summary>
    Private Sub SetCalculatedSpacing(ByVal value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _spacing, 0.00001) Then
            _spacing = value
            OnPropertyChanged("Spacing")
        End If
    End Sub

    ''' <summary>
    ''' Write-back for a burden derived from the burden overlap; bypasses the public Burden setter
    ''' for the same reason.
    ''' </summary>
    Private Sub SetCalculatedBurden(ByVal value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _burden, 0.00001) Then
            _burden = value
            OnPropertyChanged("Burden")
        End If
    End Sub

    ''' <summary>
    ''' Only HoleDiameter and Clear drive the charge diameter; a change refreshes the loaded
    ''' explosive display, and the recalculation is left to the caller.
    ''' </summary>
    Private Sub SetChargeDiameter(ByVal value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _chargeDiameter, 0.00001) Then
            _chargeDiameter = value
            ExplosiveProperties.Update(GetLoadedExplosive())
            OnPropertyChanged("SelectedDatabaseExplosiveIndex")
        End If
    End Sub

    ''' <summary>
    ''' Uses a different helper and a tighter tolerance (0.000001) than the other setters; a real
    ''' change rebuilds the rock, which recalculates through SetCurrentRock when the rock differs.
    ''' </summary>
    Private Sub SetCustomStaticTensileStrength(ByVal value As Double)
        If Not UUBase.Common.Math.DoubleHelper.DoubleEquals(value, _customStaticTensileStrength, 0.000001) Then
            _customStaticTensileStrength = value
            SetCurrentRock(UUBase.Common.Core.RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
            OnPropertyChanged("StaticTensileStrength")
        End If
    End Sub

    ''' <summary>
    ''' Recalculation runs only when the rebuilt rock is not Equal to the cached one, so repeated
    ''' rebuilds with the same inputs cost one comparison.
    ''' </summary>
    Private Sub SetCurrentRock(ByVal value As UUBase.Common.Core.Rock)
        If Not Equals(_currentRock, value) Then
            _currentRock = value
            CurrentRockProperties.Update(_currentRock)
            UpdateCalculations()
        End If
    End Sub

#End Region

#End Region 'Local Member Variables

#Region "  Utility Controllers  "

    ''' <summary>
    ''' The utility controllers below are created on first access and reused for the controller's
    ''' lifetime.
    ''' </summary>
    Private _strengthVariationController As StrengthVariationGridController
    Public ReadOnly Property StrengthVariationController As StrengthVariationGridController
        Get
            If _strengthVariationController Is Nothing Then
                _strengthVariationController = New StrengthVariationGridController
            End If
            Return _strengthVariationController
        End Get
    End Property

    Private _currentRockProperties As RockReadonlyController
    Public ReadOnly Property CurrentRockProperties As RockReadonlyController
        Get
            If _currentRockProperties Is Nothing Then
                _currentRockProperties = New RockReadonlyController
            End If
            Return _currentRockProperties
        End Get
    End Property

    Private _explosiveProperties As ExplosiveReadonlyController
    Public ReadOnly Property ExplosiveProperties As ExplosiveReadonlyController
        Get
            If _explosiveProperties Is Nothing Then
                _explosiveProperties = New ExplosiveReadonlyController
            End If
            Return _explosiveProperties
        End Get
    End Property

    Private _unitChargeValues As UnitChargeCalculatedValues
    Public ReadOnly Property UnitChargeValues As UnitChargeCalculatedValues
        Get
            If _unitChargeValues Is Nothing Then
                _unitChargeValues = New UnitChargeCalculatedValues
            End If
            Return _unitChargeValues
        End Get
    End Property
#End Region 'Utility Controllers

#Region "Control Properties"
    ''' <summary>
    ''' Written only from UpdateCalculations through the private setter.
    ''' </summary>
    Private _isFormCompleted As Boolean
    Public Property isFormCompleted As Boolean
        Get
            Return _isFormCompleted
        End Get
        Private Set(ByVal value As Boolean)
            If _isFormCompleted <> value Then
                _isFormCompleted = value
                OnPropertyChanged("isFormCompleted")
            End If
        End Set
    End Property
    Public Const PI_IS_FORM_COMPLETED As String = "isFormCompleted"

    ''' <summary>
    ''' Protected so derived classes can read the flag without going through the property's side
    ''' effects.
    ''' </summary>
    Protected _useCustomStaticTensileStrength As Boolean
    Public Property UseCustomStaticTensileStrength As Boolean
        Get
            Return _useCustomStaticTensileStrength
        End Get
        Set(ByVal value As Boolean)
            ' The rock is rebuilt (and recalculated) before the notices, and StaticTensileStrength
            ' is announced too because its getter switches source on this flag.
            If _useCustomStaticTensileStrength <> value Then
                _useCustomStaticTensileStrength = value
                SetCurrentRock(UUBase.Common.Core.RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
                OnPropertyChanged("UseCustomStaticTensileStrength")
                OnPropertyChanged("StaticTensileStrength")
            End If
        End Set
    End Property
    Public Const PI_ROCK_USE_CUSTOM_STS As String = "UseCustomStaticTensileStrength"

    Private _calculateSpacingOverlap As Boolean
    Public Property CalculateSpacingOverlap As Boolean
        Get
            Return _calculateSpacingOverlap
        End Get
        Set(ByVal value As Boolean)
            ' Changing this flag does not recalculate; it takes effect at the next
            ' UpdateCalculations.
            If _calculateSpacingOverlap <> value Then
                _calculateSpacingOverlap = value
                OnPropertyChanged("CalculateSpacingOverlap")
            End If
        End Set
    End Property
    Public Const PI_CALCULATE_SPACING_OVERLAP As String = "CalculateSpacingOverlap"
    Private _calculateBurdenOverlap As Boolean
    Public Property CalculateBurdenOverlap As Boolean
        Get
            Return _calculateBurdenOverlap
        End Get
        Set(ByVal value As Boolean)
            ' Same as the spacing flag: stored and announced, applied on the next recalculation.
            If _calculateBurdenOverlap <> value Then
                _calculateBurdenOverlap = value
                OnPropertyChanged("CalculateBurdenOverlap")
            End If
        End Set
    End Property
    Public Const PI_CALCULATE_BURDEN_OVERLAP As String = "CalculateBurdenOverlap"

    Private _allowOverlapEdits As Boolean
    Public Property AllowOverlapEdits As Boolean
        Get
            Return _allowOverlapEdits
        End Get
        Private Set(ByVal value As Boolean)
            ' The private setter is called only from SetBreakRadius.
            If _allowOverlapEdits <> value Then
                _allowOverlapEdits = value
                ' Without a break radius, overlaps cannot be turned into spacing or burden, so
                ' both flags are forced back to calculated mode; turning editing on leaves the
                ' flags as they are.
                If Not _allowOverlapEdits Then
                    CalculateBurdenOverlap = True
                    CalculateSpacingOverlap = True
                End If
                OnPropertyChanged("AllowOverlapEdits")
            End If
        End Set
    End Property
    Public Const PI_ALLOW_OVERLAP_EDITS As String = "AllowOverlapEdits"

    Private _overlapStaggered As Boolean
    Public Property OverlapStaggered As Boolean
        Get
            Return _overlapStaggered
        End Get
        Set(ByVal value As Boolean)
            ' Set from SBRatio: True whenever the spacing to burden ratio is not 1.
            If _overlapStaggered <> value Then
                _overlapStaggered = value
                OnPropertyChanged("OverlapStaggered")
            End If
        End Set
    End Property
    Public Const PI_OVERLAP_STAGGERED As String = "OverlapStaggered"

    Private _currentErrorMessage As String
    Public Property CurrentErrorMessage As String
        Get
            Return _currentErrorMessage
        End Get
        Set(ByVal value As String)
            ' Ordinal string comparison; Nothing and an empty string count as different values
            ' here.
            If Not String.Equals(_currentErrorMessage, value) Then
                _currentErrorMessage = value
                OnPropertyChanged("CurrentErrorMessage")
            End If
        End Set
    End Property
    Public Const PI_CURRENT_ERROR_MESSAGE As String = "CurrentErrorMessage"

    Private _selectedBreakModelVariationIndex As Integer
    Public Property SelectedBreakModelVariationIndex As Integer
        Get
            Return _selectedBreakModelVariationIndex
        End Get
        Set(ByVal value As Integer)
            ' Changing the selected variation changes the break radius, hence the full
            ' recalculation.
            If _selectedBreakModelVariationIndex <> value Then
                _selectedBreakModelVariationIndex = value
                OnPropertyChanged("SelectedBreakModelVariationIndex")
                UpdateCalculations()
            End If
        End Set
    End Property
    Public Const PI_SELECTED_BREAK_MODEL_VARIATION_INDEX As String = "SelectedBreakModelVariationIndex"
#End Region 'Control Properties

#Region "Rock Properties"

    Private _customStaticTensileStrength As Double
    Public Property StaticTensileStrength As Double
        Get
            ' With the custom flag on, the custom value is returned; with it off, the database
            ' rock's value; with it off and no database rock, NaN.
            If _useCustomStaticTensileStrength OrElse _databaseRock Is Nothing Then
                If _useCustomStaticTensileStrength Then
                    Return _customStaticTensileStrength
                Else
                    Return Double.NaN
                End If
            Else
                Return _databaseRock.StaticTensileStrength
            End If
        End Get
        Set(ByVal value As Double)
            ' Writes are ignored unless the custom flag is on, since the value otherwise comes
            ' from the database rock.
            If _useCustomStaticTensileStrength Then
                SetCustomStaticTensileStrength(value)
                OnPropertyChanged("StaticTensileStrength")
            End If
        End Set
    End Property
    Public Const PI_ROCK_STATIC_TENSILE_STRENGTH As String = "StaticTensileStrength"

#End Region 'Rock Properties

#Region " Pattern Properties "

    Private _spacingOverlap As Double
    Public Property SpacingOverlap As Double
        Get
            Return _spacingOverlap
        End Get
        Set(ByVal value As Double)
            ' In non-calculated mode the new overlap is turned into a spacing through the public
            ' Spacing setter, which recalculates everything; in calculated mode the value is only
            ' stored until the next recalculation overwrites it.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _spacingOverlap, 0.00001) Then
                _spacingOverlap = value
                If CalculateSpacingOverlap = False Then
                    Dim c As New UUBase.Common.Core.Break.OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
                    Spacing = c.PatternSpacing
                End If
                OnPropertyChanged("SpacingOverlap")
            End If
        End Set
    End Property
    Public Const PI_SPACING_OVERLAP As String = "SpacingOverlap"

    Private _burdenOverlap As Double
    Public Property BurdenOverlap As Double
        Get
            Return _burdenOverlap
        End Get
        Set(ByVal value As Double)
            ' Mirror of SpacingOverlap: a user-entered burden overlap sets Burden through its
            ' public setter, which recalculates.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _burdenOverlap, 0.00001) Then
                _burdenOverlap = value
                If CalculateBurdenOverlap = False Then
                    Dim c As New UUBase.Common.Core.Break.OverlapCalculatorModel(_breakRadius, _spacing, _burden, _spacingOverlap, _burdenOverlap, _calculateSpacingOverlap, _calculateBurdenOverlap, True)
                    Burden = c.PatternBurden
                End If
                OnPropertyChanged("BurdenOverlap")
            End If
        End Set
    End Property
    Public Const PI_BURDEN_OVERLAP As String = "BurdenOverlap"

    Protected _spacing As Double
    Public Property Spacing As Double
        Get
            Return _spacing
        End Get
        Set(ByVal value As Double)
            ' Stored before UpdateCalculations so the new spacing feeds the basic pattern and the
            ' overlap calculator.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _spacing, 0.00001) Then
                _spacing = value
                UpdateCalculations()
                OnPropertyChanged("Spacing")
            End If
        End Set
    End Property
    Public Const PI_SPACING As String = "Spacing"

    Protected _burden As Double
    Public Property Burden As Double
        Get
            Return _burden
        End Get
        Set(ByVal value As Double)
            ' Stored before UpdateCalculations so the new burden feeds the basic pattern and the
            ' overlap calculator.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _burden, 0.00001) Then
                _burden = value
                UpdateCalculations()
                OnPropertyChanged("Burden")
            End If
        End Set
    End Property
    Public Const PI_BURDEN As String = "Burden"

    Private _sbRatio As Double
    Public Property SBRatio As Double
        Get
            Return _sbRatio
        End Get
        Protected Set(ByVal value As Double)
            ' Protected setter, driven from UpdateCalculations; a ratio of 1.0 sets
            ' OverlapStaggered to False, while 1.25 or NaN sets it to True.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _sbRatio, 0.00001) Then
                _sbRatio = value
                OverlapStaggered = Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(_sbRatio, 1, 0.00001)
                OnPropertyChanged("SBRatio")
            End If
        End Set
    End Property
    Public Const PI_SB_RATIO As String = "SBRatio"

#End Region 'Pattern Properties

#Region " Highlighted Simple Break Display Properties "

    Private _holeDiameter As Double
    Public Property HoleDiameter As Double
        Get
            Return _holeDiameter
        End Get
        Set(ByVal value As Double)
            ' The charge diameter is set to the same value first, so the loaded explosive built in
            ' UpdateCalculations uses the new diameter.
            If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _holeDiameter, 0.00001) Then
                _holeDiameter = value
                SetChargeDiameter(_holeDiameter)
                UpdateCalculations()
                OnPropertyChanged("HoleDiameter")
            End If
        End Set
    End Property
    Public Const PI_HOLE_DIAMETER As String = "HoleDiameter"

    Private _databaseRock As UUBase.Common.Core.Rock

    ''' <summary>
    ''' Keeps the current custom flag and custom strength and only swaps the database rock, unlike
    ''' SetDatabaseRock, which resets both.
    ''' </summary>
    Public Sub InitializeDatabaseRock(ByVal value As UUBase.Common.Core.Rock)
        If Not Equals(_databaseRock, value) Then
            _databaseRock = value
            SetCurrentRock(UUBase.Common.Core.RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
        End If
    End Sub

    ''' <summary>
    ''' Selecting a rock resets the custom strength to that rock's value (NaN for Nothing) and turns
    ''' the custom flag off.
    ''' </summary>
    Public Sub SetDatabaseRock(ByVal value As UUBase.Common.Core.Rock)
        If Not Equals(_databaseRock, value) Then
            _databaseRock = value
            ' Each of these steps can rebuild the rock and recalculate; the final SetCurrentRock
            ' does nothing when the rock built by the flag change is already Equal.
            SetCustomStaticTensileStrength(If(_databaseRock Is Nothing, Double.NaN, _databaseRock.StaticTensileStrength))
            UseCustomStaticTensileStrength = False
            SetCurrentRock(UUBase.Common.Core.RockFactory.ConstructRock(_databaseRock, _useCustomStaticTensileStrength, _customStaticTensileStrength))
        End If
    End Sub

    ''' <summary>
    ''' Protected so derived classes can read the explosive without the change handling in
    ''' SetDatabaseExplosive.
    ''' </summary>
    Protected _selectedExplosive As UUBase.Common.Core.Explosive

#End Region 'Highlighted Simple Break Display Properties

#Region "  Control Values  "
    ''' <summary>
    ''' Treats an empty ratio as acceptable, as the validator's name indicates.
    ''' </summary>
    Public Function isSBRatioValid() As Boolean
        Return PatternValidator.isSBRatioEmptyOrValid(SBRatio)
    End Function

    Private _rockValidation As UUBase.Common.Core.RockValidationObject
    Public ReadOnly Property RockValidation As UUBase.Common.Core.RockValidationObject
        Get
            If _rockValidation Is Nothing Then
                ' The validation object is created once with fixed options and reused for every
                ' rock check.
                _rockValidation = New UUBase.Common.Core.RockValidationObject(True, True, True, True, False, False, False)
            End If
            Return _rockValidation
        End Get
    End Property

    ''' <summary>
    ''' Checks the rock as freshly built; when the validator reports a problem, a resource hint is
    ''' appended after one space.
    ''' </summary>
    Public Function getRockErrorMessage() As String
        Dim errMsg As String = RockValidation.getErrorMessage(GetCurrentRock(), True)
        If Not String.IsNullOrEmpty(errMsg) Then
            Return String.Format("{0} {1}", errMsg,
                                      My.Resources.UI_Strings.str_Return_to_the_database_to_update_the)
        End If
        Return String.Empty
    End Function

    Public Function isRockValid() As Boolean
        ' Validates a freshly built rock, so custom strength settings are taken into account.
        Return RockValidation.isValid(GetCurrentRock(), False)
    End Function

#End Region 'Control Values

#Region " Methods "
    ''' <summary>
    ''' Starts False, so an untouched form shows no completeness messages; it is set by ShowError
    ''' and stays set once a main break model exists.
    ''' </summary>
    Private _showErrors As Boolean

    ''' <summary>
    ''' Rock problems are checked first, but hole diameter and spacing to burden errors assign later
    ''' and so take precedence; the completeness messages are reached only when no earlier message
    ''' was set and errors are being shown.
    ''' </summary>
    Private Sub UpdateErrorMessage()
        Dim newErrorMessage As String = String.Empty
        Dim patternErrorMessage As String

        If _databaseRock IsNot Nothing AndAlso
            Not _databaseRock.isEmptyRock AndAlso
            RockValidation.ContainsInvalidValues(_databaseRock) Then
            newErrorMessage = My.Resources.UI_Strings.str_The_rock_contains_errors_Fix_the
        End If

        ' Only consulted when the rock had no invalid values, so invalid values win over missing
        ' ones.
        If _databaseRock IsNot Nothing AndAlso
            String.IsNullOrEmpty(newErrorMessage) AndAlso
            Not _databaseRock.isEmptyRock AndAlso
            RockValidation.ContainsEmptyValues(_databaseRock) Then
            newErrorMessage = My.Resources.UI_Strings.str_The_rock_is_missing_values_Return_to
        End If

        ' Both failing gives the combined message; otherwise the first failing check decides.
        If Not HoleDiameterValidationObject.isValid(HoleDiameter, GetDatabaseExplosive()) AndAlso
            Not PatternValidator.isSBRatioEmpty(SBRatio) AndAlso
            Not PatternValidator.isSBRatioValid(SBRatio) Then
            newErrorMessage = My.Resources.UI_Strings.str_The_hole_diameter_and_the_spacing_to
        ElseIf Not HoleDiameterValidationObject.isValid(HoleDiameter, GetDatabaseExplosive()) Then
            newErrorMessage = My.Resources.UI_Strings.str_The_hole_diameter_is_invalid
        ElseIf Not PatternValidator.isSBRatioEmpty(SBRatio) AndAlso
               Not PatternValidator.isSBRatioValid(SBRatio) Then
            newErrorMessage = PatternValidator.getShortSBRatioError(SBRatio)
        End If

        If Not String.IsNullOrEmpty(newErrorMessage) Then
            CurrentErrorMessage = newErrorMessage
        ElseIf Not _showErrors Then
            CurrentErrorMessage = String.Empty
        Else
            patternErrorMessage = String.Empty
            ' With exactly one of hole diameter, spacing and burden missing (NaN or zero), a
            ' specific message names it; with two or more missing, the general incomplete pattern
            ' message is used.
            If UUBase.Extensions.DoubleExtensions.isNanOrZero(HoleDiameter) AndAlso
                Not UUBase.Extensions.DoubleExtensions.isNanOrZero(Spacing) AndAlso
                Not UUBase.Extensions.DoubleExtensions.isNanOrZero(Burden) Then
                patternErrorMessage = My.Resources.UI_Strings.str_The_hole_diameter_needs_to_be_defined
            ElseIf Not UUBase.Extensions.DoubleExtensions.isNanOrZero(HoleDiameter) AndAlso
                UUBase.Extensions.DoubleExtensions.isNanOrZero(Spacing) AndAlso
                Not UUBase.Extensions.DoubleExtensions.isNanOrZero(Burden) Then
                patternErrorMessage = My.Resources.UI_Strings.str_The_spacing_needs_to_be_defined
            ElseIf Not UUBase.Extensions.DoubleExtensions.isNanOrZero(HoleDiameter) AndAlso
                Not UUBase.Extensions.DoubleExtensions.isNanOrZero(Spacing) AndAlso
                UUBase.Extensions.DoubleExtensions.isNanOrZero(Burden) Then
                patternErrorMessage = My.Resources.UI_Strings.str_The_burden_needs_to_be_defined
            ElseIf UUBase.Extensions.DoubleExtensions.isNanOrZero(HoleDiameter) OrElse
                UUBase.Extensions.DoubleExtensions.isNanOrZero(Spacing) OrElse
                UUBase.Extensions.DoubleExtensions.isNanOrZero(Burden) Then
                patternErrorMessage = My.Resources.UI_Strings.str_The_pattern_must_be_completely
            Else
                ' Both checks assign in turn, so when rock and explosive are both missing, the
                ' explosive message is the one shown.
                If _databaseRock Is Nothing OrElse _databaseRock.isEmptyRock Then
                    patternErrorMessage = My.Resources.UI_Strings.str_You_must_choose_rock_before
                End If
                If _selectedExplosive Is Nothing OrElse _selectedExplosive.isEmpty Then
                    patternErrorMessage = My.Resources.UI_Strings.str_You_must_choose_an_explosive_before
                End If
            End If
            CurrentErrorMessage = patternErrorMessage
        End If
    End Sub

    ''' <summary>
    ''' Turns error display on for good and refreshes the message at once, without a full
    ''' recalculation.
    ''' </summary>
    Public Sub ShowError()
        If Not _showErrors Then
            _showErrors = True
            UpdateErrorMessage()
        End If
    End Sub
#End Region 'Methods

#Region " Data Equivalence "

    ''' <summary>
    ''' Compares saved inputs, not derived results; the hole diameter enters only through
    ''' ChargeDiameter, and Name is not compared.
    ''' </summary>
    Public Function IsDataEquivalent(ByVal other As BreakStepController) As Boolean
        If other Is Nothing Then
            Return False
        End If
        If ReferenceEquals(Me, other) Then
            Return True
        End If
        If Not StrengthVariationController.IsDataEquivalent(other.StrengthVariationController) Then
            Return False
        End If
        If SelectedBreakModelVariationIndex <> other.SelectedBreakModelVariationIndex Then
            Return False
        End If
        ' Equal nullity is checked before Equals, so a null explosive on one side never reaches
        ' the Equals call.
        If (GetDatabaseExplosive() Is Nothing) Xor (other.GetDatabaseExplosive() Is Nothing) Then
            Return False
        End If
        If GetDatabaseExplosive() IsNot Nothing AndAlso Not GetDatabaseExplosive.Equals(other.GetDatabaseExplosive()) Then
            Return False
        End If
        ' Compares rocks freshly built from each side's database rock and custom settings.
        If (GetCurrentRock() Is Nothing) Xor (other.GetCurrentRock() Is Nothing) Then
            Return False
        End If
        If GetCurrentRock() IsNot Nothing AndAlso Not GetCurrentRock.Equals(other.GetCurrentRock()) Then
            Return False
        End If
        If UseCustomStaticTensileStrength <> other.UseCustomStaticTensileStrength Then
            Return False
        End If
        ' Tolerance comparison, so custom strengths within 0.00001 of each other count as equal.
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(GetCustomStaticTensileStrength(), other.GetCustomStaticTensileStrength(), 0.00001) Then
            Return False
        End If
        If Comments <> other.Comments Then
            Return False
        End If
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(ChargeDiameter, other.ChargeDiameter, 0.00001) Then
            Return False
        End If
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(Spacing, other.Spacing, 0.00001) Then
            Return False
        End If
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(Burden, other.Burden, 0.00001) Then
            Return False
        End If
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(SpacingOverlap, other.SpacingOverlap, 0.00001) Then
            Return False
        End If
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(BurdenOverlap, other.BurdenOverlap, 0.00001) Then
            Return False
        End If
        If CalculateSpacingOverlap <> other.CalculateSpacingOverlap Then
            Return False
        End If
        If CalculateBurdenOverlap <> other.CalculateBurdenOverlap Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A new parameterless instance provides the defaults, so any non-default value, such as a
    ''' nonzero spacing or non-empty comments, makes the step non-empty.
    ''' </summary>
    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            Return IsDataEquivalent(New BreakStepController)
        End Get
    End Property
#End Region
End Class
