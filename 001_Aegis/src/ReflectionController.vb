' Keeps the inputs of a stress distribution calculator and recomputes its results whenever one of
' them changes. The inputs are blast pattern geometry, an explosive, a rock, a choice between
' weight and energy scaling, and an attenuation slope. Input setters rebuild the derived loaded
' explosive and effective rock through factories, then call UpdateCalculations. That builds an
' attenuation reflection model and copies its figures into change-notifying properties for
' binding, or NaN when no model can be built. The slope is either typed in directly, which marks
' the rock type as custom, or derived from a preset range and a position within it. Validation
' messages, an equivalence check used for emptiness, and an attenuation data request round trip
' sit on top.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

''' <summary>
''' The model reads only _currentRock and _loadedExplosive, never the raw selections, so any new
''' input has to flow into one of those two fields or into the pattern before UpdateCalculations
''' sees it.
''' </summary>
Public Class ReflectionController
    Inherits AbstractCalculatorController
    Implements IRequestAttenuationData

    ''' <summary>
    ''' Shared and writable, so one assignment changes the title for every instance; it is filled
    ''' from the localized UI resources.
    ''' </summary>
    Public Shared Title As String = My.Resources.UI_Strings.str_Stress_Distribution

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The stress distribution calculator as a saved workbook kept it. The custom stress at the
    ''' borehole wall is kept by the package only: the calculator has no such input.
    ''' </summary>
    Public Sub New(holeDiameter As Double, spacing As Double, burden As Double, explosive As Explosive, rock As Rock,
                   useCustomSTS As Boolean, customSTS As Double, isWeightScaled As Boolean, attenuationSlope As Double,
                   rockStrengthRangeSelectedValue As Double, customStressAtBoreholeWall As Double, useCustomStressAtBoreholeWall As Boolean,
                   comments As String, markers As List(Of PointMarker), originalMarkers As List(Of PointMarker), name As String,
                   selectedRockTypeIndex As Integer)
        ' The first access to PatternController creates it and attaches OnPatternChanged, so if
        ' these assignments raise PatternChanged, ChargeDiameter follows HoleDiameter and a
        ' recalculation runs before the explosive and rock below are set.
        PatternController.HoleDiameter = holeDiameter
        PatternController.Spacing = spacing
        PatternController.Burden = burden
        ' Setting the explosive rebuilds the loaded explosive with the current ChargeDiameter and
        ' recalculates. With no explosive, validation fails and every result becomes NaN.
        Me.SelectedExplosive = explosive
        ' The rock must come before the custom tensile strength flag and value: the SelectedRock
        ' setter overwrites CustomStaticTensileStrength with the rock's own value and clears the
        ' flag, so setting it later would discard the saved custom choice.
        Me.SelectedRock = rock
        ' Each of these two assignments rebuilds CurrentRock, so the effective rock ends up using
        ' the saved flag and value together.
        Me.UseCustomStaticTensileStrength = useCustomSTS
        Me.CustomStaticTensileStrength = customSTS
        ' Scaling changes which charge value getSelectedChargeValue uses and which converter
        ' CurrentSDConverter returns, and it triggers a recalculation.
        Me.IsWeightScaled = isWeightScaled
        ' The slope setter also forces the rock type index to Custom. The next two assignments may
        ' then replace this slope with one derived from the preset range.
        Me.AttenuationSlope = attenuationSlope
        ' If the saved index differs from Custom, the setter derives the slope from the preset
        ' range at the current range value, which is still the field default. If the saved index
        ' is Custom, nothing changes here.
        Me.SelectedRockTypeIndex = selectedRockTypeIndex
        ' This recomputes the slope from the preset range of the saved index at the saved
        ' position, or sets it to NaN when GetSlopeRange returns Nothing for that index.
        Me.RockStrengthRangeSelectedValue = rockStrengthRangeSelectedValue
        ' The markers are appended to the lazily created list, not swapped in, so any markers
        ' already present stay in front.
        If markers IsNot Nothing Then PointMarkers.AddRange(markers)
        ' BindingList(Of T)(IList) wraps the given list instead of copying it, so later edits,
        ' including the Clear done by UpdateCalculations when the list holds two or fewer markers,
        ' also change the caller's list.
        If originalMarkers IsNot Nothing Then Me.OriginalReflectionPointList = New BindingList(Of PointMarker)(originalMarkers)
        Me.Comments = comments
        Me.Name = name
    End Sub

    ''' <summary>
    ''' Together with _customStaticTensileStrength, this decides which tensile strength RockFactory
    ''' bakes into CurrentRock.
    ''' </summary>
    Protected _useCustomStaticTensileStrength As Boolean
    Public Const PI_ROCK_USE_CUSTOM_STS As String = "UseCustomStaticTensileStrength"
    Public Property UseCustomStaticTensileStrength As Boolean
        Get
            Return _useCustomStaticTensileStrength
        End Get
        Set(value As Boolean)
            If _useCustomStaticTensileStrength <> value Then
                _useCustomStaticTensileStrength = value

                ' The effective rock is rebuilt from the raw selection each time, so toggling back
                ' to False restores the rock's own tensile strength without needing a copy of it.
                CurrentRock = RockFactory.ConstructRock(_selectedRock, _useCustomStaticTensileStrength, _customStaticTensileStrength)

                OnPropertyChanged("UseCustomStaticTensileStrength")
                ' StaticTensileStrength is computed from the flag, so bindings to it are told to
                ' refresh as well.
                OnPropertyChanged("StaticTensileStrength")
            End If
        End Set
    End Property

    Protected _customStaticTensileStrength As Double
    Public Const PI_CUSTOM_STS As String = "CustomStaticTensileStrength"
    Public Property CustomStaticTensileStrength As Double
        Get
            Return _customStaticTensileStrength
        End Get
        Set(value As Double)
            ' The 0.000001 tolerance means tiny edits, for example from 5.0 to 5.0000005, neither
            ' rebuild the rock nor notify bindings.
            If Not DoubleHelper.DoubleEquals(value, _customStaticTensileStrength, 0.000001) Then
                _customStaticTensileStrength = value
                CurrentRock = RockFactory.ConstructRock(_selectedRock, _useCustomStaticTensileStrength, _customStaticTensileStrength)
                OnPropertyChanged("CustomStaticTensileStrength")
                OnPropertyChanged("StaticTensileStrength")
            End If
        End Set
    End Property

    Public Const PI_ROCK_STATIC_TENSILE_STRENGTH As String = "StaticTensileStrength"
    ''' <summary>
    ''' This is a view: it returns the custom value when the flag is set, otherwise the selected
    ''' rock's value, and NaN when neither exists. No backing field of its own exists.
    ''' </summary>
    Public Property StaticTensileStrength As Double
        Get
            ' With no rock and no custom override, there is nothing to report, so NaN is returned
            ' instead of dereferencing a null rock.
            If _selectedRock Is Nothing AndAlso Not _useCustomStaticTensileStrength Then
                Return Double.NaN
            Else
                If _useCustomStaticTensileStrength Then
                    Return _customStaticTensileStrength
                Else
                    Return _selectedRock.StaticTensileStrength
                End If
            End If
        End Get
        Set(value As Double)
            ' Writes are accepted only while the custom flag is set and are forwarded to
            ' CustomStaticTensileStrength. Otherwise the assigned value is ignored.
            If _useCustomStaticTensileStrength Then
                CustomStaticTensileStrength = value
            End If
        End Set
    End Property

    Private _chargeDiameter As Double
    Public Const PI_CHARGE_DIAMETER As String = "ChargeDiameter"
    ''' <summary>
    ''' Set privately from PatternController.HoleDiameter by OnPatternChanged, and to NaN by Clear.
    ''' The loaded explosive is built from this diameter.
    ''' </summary>
    Public Property ChargeDiameter As Double
        Get
            Return _chargeDiameter
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _chargeDiameter, 0.00001) Then
                _chargeDiameter = value
                ' Only the loaded explosive is rebuilt here; no recalculation happens, so the
                ' caller (OnPatternChanged) follows up with UpdateCalculations.
                LoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(Me._selectedExplosive, _chargeDiameter)
                OnPropertyChanged(Me.PI_CHARGE_DIAMETER)
            End If
        End Set
    End Property

    Protected _selectedExplosive As Explosive
    Public Const PI_SELECTED_EXPLOSIVE As String = "SelectedExplosive"
    ''' <summary>
    ''' Setting a different explosive rebuilds the loaded explosive, refreshes the read-only
    ''' explosive properties, recalculates, and then notifies.
    ''' </summary>
    Public Property SelectedExplosive As Explosive
        Get
            Return _selectedExplosive
        End Get
        Set(value As Explosive)
            If Not Object.Equals(_selectedExplosive, value) Then
                _selectedExplosive = value

                ' The LoadedExplosive setter runs first and updates ExplosiveProperties from the
                ' loaded explosive. The next line then updates them again from the raw explosive,
                ' so that call is the last to touch them.
                Me.LoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(Me._selectedExplosive, Me.ChargeDiameter)

                ExplosiveProperties.Update(Me._selectedExplosive)

                ' Runs before the notification, so handlers of SelectedExplosive already see the
                ' recalculated results.
                UpdateCalculations()
                OnPropertyChanged(PI_SELECTED_EXPLOSIVE)
            End If
        End Set
    End Property

    Private _loadedExplosive As LoadedExplosive
    Public Const PI_LOADED_EXPLOSIVE As String = "LoadedExplosive"
    ''' <summary>
    ''' Derived from the selected explosive and the charge diameter, and one of the two material
    ''' inputs to the reflection model and to IsDataEquivalent.
    ''' </summary>
    Public Property LoadedExplosive As LoadedExplosive
        Get
            Return _loadedExplosive
        End Get
        Private Set(value As LoadedExplosive)
            If Not Object.Equals(_loadedExplosive, value) Then
                _loadedExplosive = value
                ExplosiveProperties.Update(_loadedExplosive)
                OnPropertyChanged(Me.PI_LOADED_EXPLOSIVE)
            End If
        End Set
    End Property

    Private _explosiveProperties As ExplosiveReadonlyController
    ''' <summary>
    ''' Created lazily on first read and then reused, so bindings keep one instance whose contents
    ''' are refreshed through Update.
    ''' </summary>
    Public ReadOnly Property ExplosiveProperties As ExplosiveReadonlyController
        Get
            Dim existing As ExplosiveReadonlyController = Me._explosiveProperties
            If existing Is Nothing Then
                Me._explosiveProperties = New ExplosiveReadonlyController
            End If
            Return Me._explosiveProperties
        End Get
    End Property

    Private _selectedRock As Rock

    Public Const PI_SELECTED_ROCK As String = "SelectedRock"
    ''' <summary>
    ''' Reads hand out the result of Clone instead of the stored field, so code outside this class
    ''' does not get hold of the instance the factory builds from.
    ''' </summary>
    Public Property SelectedRock As Rock
        Get
            If _selectedRock Is Nothing Then
                Return Nothing
            Else
                Return _selectedRock.Clone
            End If
        End Get
        Set(value As Rock)
            If Not Object.Equals(_selectedRock, value) Then
                _selectedRock = value

                ' The custom tensile strength is seeded with the new rock's own value, or NaN with
                ' no rock. While the flag may still be True, this already rebuilds CurrentRock
                ' once.
                CustomStaticTensileStrength = If(_selectedRock Is Nothing, Double.NaN, _selectedRock.StaticTensileStrength)
                ' Choosing a rock always drops back to its own tensile strength; this rebuilds
                ' CurrentRock again only if the flag was True.
                UseCustomStaticTensileStrength = False

                ' An explicit rebuild, because when neither the value nor the flag changed above,
                ' no rebuild has happened yet for the new rock.
                CurrentRock = RockFactory.ConstructRock(_selectedRock, _useCustomStaticTensileStrength, _customStaticTensileStrength)
            End If
        End Set
    End Property

    Private _currentRock As Rock
    ''' <summary>
    ''' This is the rock the model actually uses: the selected rock as adjusted by RockFactory for
    ''' the custom tensile strength choice.
    ''' </summary>
    Public Property CurrentRock As Rock
        Get
            Return _currentRock
        End Get
        Set(value As Rock)
            If Not Object.Equals(_currentRock, value) Then
                _currentRock = value

                ' The properties panel is updated before recalculating, so both reflect the same
                ' rock.
                CurrentRockProperties.Update(_currentRock)
                UpdateCalculations()
            End If
        End Set
    End Property

    Private _currentRockProperties As RockReadonlyController
    Public ReadOnly Property CurrentRockProperties As RockReadonlyController
        Get
            Dim existing As RockReadonlyController = Me._currentRockProperties
            If existing Is Nothing Then
                Me._currentRockProperties = New RockReadonlyController

            End If
            Return Me._currentRockProperties
        End Get
    End Property

    Private _mainBreakModel As BreakModel2

    Public Const PI_MEAN_BREAK_MODEL As String = "MeanBreakModel"
    ''' <summary>
    ''' Whenever a non-null model is set, its variation dictionary is derived from it, so the two
    ''' properties stay paired.
    ''' </summary>
    Public Property MainBreakModel As BreakModel2
        Get
            Return _mainBreakModel
        End Get
        Private Set(value As BreakModel2)
            If Not Object.Equals(_mainBreakModel, value) Then
                _mainBreakModel = value

                ' With no model, the variations are cleared to Nothing, not left pointing at an
                ' older model's set.
                Me.BreakModelVariations = If(_mainBreakModel Is Nothing, Nothing, BreakModel2.VaryingBreakModels(_mainBreakModel))
                OnPropertyChanged(PI_MEAN_BREAK_MODEL)
            End If
        End Set
    End Property

    Private _breakModelVariations As Dictionary(Of String, BreakModel2)

    Public Const PI_BREAK_MODEL_VARIATIONS As String = "BreakModelVariations"
    ''' <summary>
    ''' No equality check here: every assignment, including one of the same dictionary, notifies.
    ''' </summary>
    Public Property BreakModelVariations As Dictionary(Of String, BreakModel2)
        Get
            Return _breakModelVariations
        End Get
        Private Set(value As Dictionary(Of String, BreakModel2))
            _breakModelVariations = value
            OnPropertyChanged(PI_BREAK_MODEL_VARIATIONS)
        End Set
    End Property

    Private _patternController As BasicPatternController
    ''' <summary>
    ''' Created lazily, and the PatternChanged handler is attached only at creation, so it is
    ''' attached once per controller instance.
    ''' </summary>
    Public ReadOnly Property PatternController As BasicPatternController
        Get
            If _patternController Is Nothing Then
                _patternController = New BasicPatternController
                AddHandler _patternController.PatternChanged, AddressOf OnPatternChanged
            End If
            Return _patternController
        End Get
    End Property

    Private _isWeightScaled As Boolean
    Public Const PI_IS_WEIGHT_SCALED As String = "IsWeightScaled"
    ''' <summary>
    ''' Weight scaling uses the unit charge Weight and kilogram-based scaled distances; energy
    ''' scaling uses Energy and kilojoule-based ones.
    ''' </summary>
    Public Property IsWeightScaled As Boolean
        Get
            Return _isWeightScaled
        End Get
        Set(value As Boolean)
            If _isWeightScaled <> value Then
                _isWeightScaled = value

                ' The model is rebuilt with the new flag before either notification goes out, and
                ' IsEnergyScaled is notified too because bindings read it from the same flag.
                UpdateCalculations()

                OnPropertyChanged("IsWeightScaled")
                OnPropertyChanged("IsEnergyScaled")
            End If
        End Set
    End Property

    Public Const PI_SCALED_DISTANCE_CONVERTER As String = "CurrentSDConverter"
    ''' <summary>
    ''' A new converter is built on each read, matching the scaling mode: energy-based scaled
    ''' distance units when IsWeightScaled is False, weight-based ones when it is True.
    ''' </summary>
    Public ReadOnly Property CurrentSDConverter As UnitConverter
        Get
            If Not IsWeightScaled Then
                Return New CylindricalScaledDistanceByEnergyConverter(
                    CylindricalScaledDistanceByEnergy.unit.foot_per_kj_cubed_root_over_5,
                    CylindricalScaledDistanceByEnergy.unit.meter_per_kj_cubed_root)
            Else
                Return New CylindricalScaledDistanceConverter(
                    CylindricalScaledDistance.unit.foot_per_kg_cubed_root,
                    CylindricalScaledDistance.unit.meter_per_kg_cubed_root)
            End If
        End Get
    End Property

    Private _attenuationSlope As Double
    Public Const PI_ATTENUATION_SLOPE As String = "AttenuationSlope"
    ''' <summary>
    ''' A slope typed in directly, or supplied through UpdateValues, counts as a custom rock type.
    ''' </summary>
    Public Property AttenuationSlope As Double
        Get
            Return _attenuationSlope
        End Get
        Set(value As Double)
            If Not _attenuationSlope.EffectivelyEquals(value, 0.00001) Then
                _attenuationSlope = value
                ' The backing field is written directly, not the property, so the rock type setter
                ' does not run and the slope just assigned is not replaced by a preset value.
                _selectedRockTypeIndex = RockStrengthPresets.RockStrengthType.Custom

                UpdateCalculations()

                OnPropertyChanged("AttenuationSlope")
                OnPropertyChanged("isCustomRockTypeSelected")
                OnPropertyChanged("SelectedRockTypeIndex")
            End If
        End Set
    End Property

    Public Const PI_IS_CUSTOM_ROCK_TYPE_SELECTED As String = "isCustomRockTypeSelected"
    ''' <summary>
    ''' True when the stored index equals the Custom member of RockStrengthPresets.RockStrengthType.
    ''' </summary>
    Public ReadOnly Property isCustomRockTypeSelected As Boolean
        Get
            Return _selectedRockTypeIndex = RockStrengthPresets.RockStrengthType.Custom
        End Get
    End Property

    Private _selectedRockTypeIndex As Int32
    Public Const PI_SELECTED_ROCK_TYPE_INDEX As String = "SelectedRockTypeIndex"
    ''' <summary>
    ''' The index selects a preset slope range; together with RockStrengthRangeSelectedValue it
    ''' fixes the slope unless Custom is chosen.
    ''' </summary>
    Public Property SelectedRockTypeIndex As Int32
        Get
            Return _selectedRockTypeIndex
        End Get
        Set(value As Int32)
            If value <> _selectedRockTypeIndex Then
                _selectedRockTypeIndex = value
                If isCustomRockTypeSelected Then
                    ' Selecting Custom clears the slope to NaN through the property, which
                    ' recalculates and leaves the index at Custom.
                    AttenuationSlope = Double.NaN
                Else
                    ' For a preset, the range is looked up by casting the stored index to the
                    ' enum.
                    Dim trsr = RockStrengthPresets.GetSlopeRange(CType(Me._selectedRockTypeIndex, RockStrengthPresets.RockStrengthType))
                    ' The slope is read from the range at the current position through
                    ' GetValueInInverseRange. It is written to the field, so the AttenuationSlope
                    ' setter does not flip the index back to Custom.
                    _attenuationSlope = trsr.GetValueInInverseRange(_rockStrengthRangeSelectedValue)

                    UpdateCalculations()

                    OnPropertyChanged("AttenuationSlope")
                    OnPropertyChanged("RockStrengthRangeSelectedValue")
                End If

                OnPropertyChanged("isCustomRockTypeSelected")
                OnPropertyChanged("SelectedRockTypeIndex")
            End If
        End Set
    End Property

    Private _rockStrengthRangeSelectedValue As Double
    Public Const PI_ROCK_STRENGTH_RANGE_SELECTED_VALUE As String = "RockStrengthRangeSelectedValue"
    ''' <summary>
    ''' This is the position within the preset range; moving it recomputes the slope from the range
    ''' of the current rock type.
    ''' </summary>
    Public Property RockStrengthRangeSelectedValue As Double
        Get
            Return _rockStrengthRangeSelectedValue
        End Get
        Set(value As Double)
            If Not _rockStrengthRangeSelectedValue.EffectivelyEquals(value, 0.00001) Then
                _rockStrengthRangeSelectedValue = value

                Dim trsr = RockStrengthPresets.GetSlopeRange(CType(Me._selectedRockTypeIndex, RockStrengthPresets.RockStrengthType))
                ' If no range exists for the current index, the slope becomes NaN, so the model is
                ' then built with a NaN slope.
                _attenuationSlope = If(trsr IsNot Nothing, trsr.GetValueInInverseRange(_rockStrengthRangeSelectedValue), Double.NaN)

                UpdateCalculations()

                OnPropertyChanged("AttenuationSlope")
                OnPropertyChanged("RockStrengthRangeSelectedValue")
            End If
        End Set
    End Property

    Private _reflectionModel As AttenuationReflectionModel2
    Public Const PI_REFLECTION_MODEL As String = "ReflectionModel"
    ''' <summary>
    ''' Null whenever UpdateCalculations finds the explosive or hole diameter invalid. The
    ''' Is...InValid flags and every derived result depend on that.
    ''' </summary>
    Public Property ReflectionModel As AttenuationReflectionModel2
        Get
            Return _reflectionModel
        End Get
        Private Set(value As AttenuationReflectionModel2)
            If Not Object.Equals(_reflectionModel, value) Then
                _reflectionModel = value
                OnPropertyChanged(Me.PI_REFLECTION_MODEL)
            End If
        End Set
    End Property

    Private _pointMarkers As List(Of PointMarker)
    ''' <summary>
    ''' Created lazily; the constructor appends saved markers here, and IsDataEquivalent compares
    ''' them in order.
    ''' </summary>
    Public ReadOnly Property PointMarkers As List(Of PointMarker)
        Get
            If _pointMarkers Is Nothing Then
                _pointMarkers = New List(Of PointMarker)
            End If
            Return _pointMarkers
        End Get
    End Property

    Private _reflectionPointMarker As PointMarker
    Public Const PI_REFLECTION_POINT_MARKER As String = "ReflectionPointMarker"
    Public Property ReflectionPointMarker As PointMarker
        Get
            Return _reflectionPointMarker
        End Get
        Set(value As PointMarker)
            _reflectionPointMarker = value


            OnPropertyChanged("ReflectionPointMarker")
        End Set
    End Property

    ''' <summary>
    ''' Holds the reflection points shown for the unadjusted model. UpdateCalculations creates it,
    ''' or refreshes it while it has at most two entries.
    ''' </summary>
    Private WithEvents _OriginalReflectionPointList As BindingList(Of PointMarker)
    Public Const PI_ORIGINAL_RELFECTION_POINT_LIST As String = "OriginalReflectionPointList"
    Public Property OriginalReflectionPointList As BindingList(Of PointMarker)
        Get
            Return _OriginalReflectionPointList
        End Get
        Set(value As BindingList(Of PointMarker))
            If value IsNot _OriginalReflectionPointList Then
                _OriginalReflectionPointList = value
                ' List change events are switched on for any list assigned, so bound views follow
                ' edits made after assignment.
                If _OriginalReflectionPointList IsNot Nothing Then _OriginalReflectionPointList.RaiseListChangedEvents = True
                OnPropertyChanged("OriginalReflectionPointList")
            End If
        End Set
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

    Private _boreholeWallScaledDistance As Double
    Public Const PI_BOREHOLE_WALL_SCALED_DISTANCE As String = "BoreholeWallScaledDistance"
    ''' <summary>
    ''' The recalculated result properties below share one pattern: a private field, a name constant
    ''' for notifications, and a setter that notifies only when the value moves by more than
    ''' 0.00001.
    ''' </summary>
    Public Property BoreholeWallScaledDistance As Double
        Get
            Return _boreholeWallScaledDistance
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, BoreholeWallScaledDistance, 0.00001) Then
                _boreholeWallScaledDistance = value

                OnPropertyChanged(Me.PI_BOREHOLE_WALL_SCALED_DISTANCE)
            End If
        End Set
    End Property

    Private _burdenScaledDistance As Double
    Public Const PI_BURDEN_SCALED_DISTANCE As String = "BurdenScaledDistance"
    Public Property BurdenScaledDistance As Double
        Get
            Return _burdenScaledDistance
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _burdenScaledDistance, 0.00001) Then
                _burdenScaledDistance = value

                OnPropertyChanged(Me.PI_BURDEN_SCALED_DISTANCE)
            End If
        End Set
    End Property

    Private _expectedStressAtFreeFace As Double
    Public Const PI_EXPECTED_STRESS_AT_FREE_FACE As String = "ExpectedStressAtFreeFace"
    Public Property ExpectedStressAtFreeFace As Double
        Get
            Return _expectedStressAtFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _expectedStressAtFreeFace, 0.00001) Then
                _expectedStressAtFreeFace = value

                OnPropertyChanged(Me.PI_EXPECTED_STRESS_AT_FREE_FACE)
            End If

        End Set
    End Property

    Private _csbToTsbRatio As Double
    Public Const PI_CSB_TO_TSB_RATIO As String = "CSBToTSBRatio"
    Public Property CSBToTSBRatio As Double
        Get
            Return _csbToTsbRatio
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _csbToTsbRatio, 0.00001) Then
                _csbToTsbRatio = value

                OnPropertyChanged(Me.PI_CSB_TO_TSB_RATIO)
            End If
        End Set
    End Property

    Private _interceptAtSTS As Double
    Public Const PI_INTERCEPT_AT_STS As String = "InterceptAtSTS"
    ''' <summary>
    ''' Each intercept setter also notifies the matching Is...InValid flag, because that flag is
    ''' computed from this field.
    ''' </summary>
    Public Property InterceptAtSTS As Double
        Get
            Return _interceptAtSTS
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtSTS, 0.00001) Then
                _interceptAtSTS = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_STS)
                OnPropertyChanged("IsInterceptAtSTSInValid")
            End If
        End Set
    End Property

    Private _interceptAtDTS As Double
    Public Const PI_INTERCEPT_AT_DTS As String = "InterceptAtDTS"
    Public Property InterceptAtDTS As Double
        Get
            Return _interceptAtDTS
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtDTS, 0.00001) Then
                _interceptAtDTS = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_DTS)
                OnPropertyChanged("IsInterceptAtDTSInValid")
            End If
        End Set
    End Property

    Private _interceptAtSCS As Double
    Public Const PI_INTERCEPT_AT_SCS As String = "InterceptAtSCS"
    Public Property InterceptAtSCS As Double
        Get
            Return _interceptAtSCS
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtSCS, 0.00001) Then
                _interceptAtSCS = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_SCS)
                OnPropertyChanged("IsInterceptAtSCSInValid")
            End If
        End Set
    End Property

    Private _interceptAtDCS As Double
    Public Const PI_INTERCEPT_AT_DCS As String = "InterceptAtDCS"
    Public Property InterceptAtDCS As Double
        Get
            Return _interceptAtDCS
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtDCS, 0.00001) Then
                _interceptAtDCS = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_DCS)
                OnPropertyChanged("IsInterceptAtDCSInValid")
            End If
        End Set
    End Property

    Private _interceptAtSTSFromFreeFace As Double
    Public Const PI_INTERCEPT_AT_STSFromFreeFace As String = "InterceptAtSTSFromFreeFace"
    Public Property InterceptAtSTSFromFreeFace As Double
        Get
            Return _interceptAtSTSFromFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtSTSFromFreeFace, 0.00001) Then
                _interceptAtSTSFromFreeFace = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_STSFromFreeFace)
                OnPropertyChanged("IsInterceptAtSTSFromFreeFaceInValid")
            End If
        End Set
    End Property

    Private _interceptAtDTSFromFreeFace As Double
    Public Const PI_INTERCEPT_AT_DTSFromFreeFace As String = "InterceptAtDTSFromFreeFace"
    Public Property InterceptAtDTSFromFreeFace As Double
        Get
            Return _interceptAtDTSFromFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtDTSFromFreeFace, 0.00001) Then
                _interceptAtDTSFromFreeFace = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_DTSFromFreeFace)
            End If
        End Set
    End Property

    Private _interceptAtSCSFromFreeFace As Double
    Public Const PI_INTERCEPT_AT_SCSFromFreeFace As String = "InterceptAtSCSFromFreeFace"
    Public Property InterceptAtSCSFromFreeFace As Double
        Get
            Return _interceptAtSCSFromFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtSCSFromFreeFace, 0.00001) Then
                _interceptAtSCSFromFreeFace = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_SCSFromFreeFace)
            End If
        End Set
    End Property

    Private _interceptAtDCSFromFreeFace As Double
    Public Const PI_INTERCEPT_AT_DCSFromFreeFace As String = "InterceptAtDCSFromFreeFace"
    Public Property InterceptAtDCSFromFreeFace As Double
        Get
            Return _interceptAtDCSFromFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _interceptAtDCSFromFreeFace, 0.00001) Then
                _interceptAtDCSFromFreeFace = value

                OnPropertyChanged(Me.PI_INTERCEPT_AT_DCSFromFreeFace)
            End If
        End Set
    End Property

    Private _distanceInterceptAtDTSFromFreeFace As Double
    Public Const PI_DISTANCE_INTERCEPT_AT_DTSFromFreeFace As String = "DistanceInterceptAtDTSFromFreeFace"
    Public Property DistanceInterceptAtDTSFromFreeFace As Double
        Get
            Return _distanceInterceptAtDTSFromFreeFace
        End Get
        Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _distanceInterceptAtDTSFromFreeFace, 0.00001) Then
                _distanceInterceptAtDTSFromFreeFace = value

                OnPropertyChanged(Me.PI_DISTANCE_INTERCEPT_AT_DTSFromFreeFace)
                OnPropertyChanged("IsDistanceInterceptAtDTSFromFreeFaceInValid")
            End If
        End Set
    End Property

    Private _ppvAtDTS As Double
    Public Const PI_PPV_AT_DTS As String = "PPV_At_DTS"
    ''' <summary>
    ''' The PPV setters have no equality check, so every recalculation notifies all of them even
    ''' when the values are unchanged.
    ''' </summary>
    Public Property PPV_At_DTS As Double
        Get
            Return _ppvAtDTS
        End Get
        Set(value As Double)
            _ppvAtDTS = value

            OnPropertyChanged(Me.PI_PPV_AT_DTS)
        End Set
    End Property

    Private _ppvAtDCS As Double
    Public Const PI_PPV_AT_DCS As String = "PPV_At_DCS"
    Public Property PPV_At_DCS As Double
        Get
            Return _ppvAtDCS
        End Get
        Set(value As Double)
            _ppvAtDCS = value

            OnPropertyChanged(Me.PI_PPV_AT_DCS)
        End Set
    End Property

    Private _ppvAtSTS As Double
    Public Const PI_PPV_AT_STS As String = "PPV_At_STS"
    Public Property PPV_At_STS As Double
        Get
            Return _ppvAtSTS
        End Get
        Set(value As Double)
            _ppvAtSTS = value

            OnPropertyChanged(Me.PI_PPV_AT_STS)
        End Set
    End Property

    Private _ppvAtSCS As Double
    Public Const PI_PPV_AT_SCS As String = "PPV_At_SCS"
    Public Property PPV_At_SCS As Double
        Get
            Return _ppvAtSCS
        End Get
        Set(value As Double)
            _ppvAtSCS = value

            OnPropertyChanged(Me.PI_PPV_AT_SCS)
        End Set
    End Property

    Private _ppvAtBoreholeWall As Double
    Public Const PI_PPV_AT_BOREHOLE_WALL As String = "PPVAtBoreholeWall"
    Public Property PPVAtBoreholeWall As Double
        Get
            Return _ppvAtBoreholeWall
        End Get
        Set(value As Double)
            _ppvAtBoreholeWall = value

            OnPropertyChanged(Me.PI_PPV_AT_BOREHOLE_WALL)
        End Set
    End Property

    Private _ppvAtFreeFace As Double
    Public Const PI_PPV_AT_FREE_FACE As String = "PPVAtFreeFace"
    Public Property PPVAtFreeFace As Double
        Get
            Return _ppvAtFreeFace
        End Get
        Set(value As Double)
            _ppvAtFreeFace = value

            OnPropertyChanged(Me.PI_PPV_AT_FREE_FACE)
        End Set
    End Property

    Private _reflectionDistance As Double
    Public Const PI_REFLECTION_DISTANCE As String = "ReflectionDistance"
    ''' <summary>
    ''' The values from here to HyperbolicTonnage come from the model's HyperbolicBreak and have
    ''' private setters, so only UpdateCalculations changes them.
    ''' </summary>
    Public Property ReflectionDistance As Double
        Get
            Return _reflectionDistance
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _reflectionDistance, 0.00001) Then
                _reflectionDistance = value
                OnPropertyChanged(Me.PI_REFLECTION_DISTANCE)
            End If
        End Set
    End Property

    Private _distanceToBorehole As Double
    Public Const PI_DISTANCE_TO_BOREHOLE As String = "DistanceToBorehole"
    Public Property DistanceToBorehole As Double
        Get
            Return _distanceToBorehole
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _distanceToBorehole, 0.00001) Then
                _distanceToBorehole = value
                OnPropertyChanged(Me.PI_DISTANCE_TO_BOREHOLE)
            End If
        End Set
    End Property

    Private _hyperbolicArea As Double
    Public Const PI_HYPERBOLIC_AREA As String = "HyperbolicArea"
    Public Property HyperbolicArea As Double
        Get
            Return _hyperbolicArea
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicArea, 0.00001) Then
                _hyperbolicArea = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_AREA)
            End If
        End Set
    End Property

    Private _hyperbolicVolume As Double
    Public Const PI_HYPERBOLIC_VOLUME As String = "HyperbolicVolume"
    Public Property HyperbolicVolume As Double
        Get
            Return _hyperbolicVolume
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicVolume, 0.00001) Then
                _hyperbolicVolume = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_VOLUME)
            End If
        End Set
    End Property

    Private _hyperbolicPowderFactorVolume As Double
    Public Const PI_HYPERBOLIC_POWDER_FACTOR_VOLUME As String = "HyperbolicPowderFactorVolume"
    Public Property HyperbolicPowderFactorVolume As Double
        Get
            Return _hyperbolicPowderFactorVolume
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicPowderFactorVolume, 0.00001) Then
                _hyperbolicPowderFactorVolume = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_POWDER_FACTOR_VOLUME)
            End If
        End Set
    End Property

    Private _hyperbolicPowderFactorMass As Double
    Public Const PI_HYPERBOLIC_POWDER_FACTOR_MASS As String = "HyperbolicPowderFactorMass"
    Public Property HyperbolicPowderFactorMass As Double
        Get
            Return _hyperbolicPowderFactorMass
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicPowderFactorMass, 0.00001) Then
                _hyperbolicPowderFactorMass = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_POWDER_FACTOR_MASS)
            End If
        End Set
    End Property

    Private _hyperbolicEnergyFactorVolume As Double
    Public Const PI_HYPERBOLIC_ENERGY_FACTOR_VOLUME As String = "HyperbolicEnergyFactorVolume"
    Public Property HyperbolicEnergyFactorVolume As Double
        Get
            Return _hyperbolicEnergyFactorVolume
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicEnergyFactorVolume, 0.00001) Then
                _hyperbolicEnergyFactorVolume = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_ENERGY_FACTOR_VOLUME)
            End If
        End Set
    End Property

    Private _hyperbolicEnergyFactorMass As Double
    Public Const PI_HYPERBOLIC_ENERGY_FACTOR_MASS As String = "HyperbolicEnergyFactorMass"
    Public Property HyperbolicEnergyFactorMass As Double
        Get
            Return _hyperbolicEnergyFactorMass
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicEnergyFactorMass, 0.00001) Then
                _hyperbolicEnergyFactorMass = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_ENERGY_FACTOR_MASS)
            End If
        End Set
    End Property

    Private _breakoutAngle As Double
    Public Const PI_BREAKOUT_ANGLE As String = "BreakoutAngle"
    Public Property BreakoutAngle As Double
        Get
            Return _breakoutAngle
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _breakoutAngle, 0.00001) Then
                _breakoutAngle = value
                OnPropertyChanged(Me.PI_BREAKOUT_ANGLE)
            End If
        End Set
    End Property

    Private _hyperbolicTonnage As Double
    Public Const PI_HYPERBOLIC_TONNAGE As String = "HyperbolicTonnage"
    Public Property HyperbolicTonnage As Double
        Get
            Return _hyperbolicTonnage
        End Get
        Private Set(value As Double)
            If Not DoubleExtensions.EffectivelyEquals(value, _hyperbolicTonnage, 0.00001) Then
                _hyperbolicTonnage = value
                OnPropertyChanged(Me.PI_HYPERBOLIC_TONNAGE)
            End If
        End Set
    End Property

    Public Const PI_IS_INTERCEPT_AT_STS_INVALID As String = "IsInterceptAtSTSInValid"
    ''' <summary>
    ''' True only when a model exists and the value is NaN or zero. With no model every result is
    ''' NaN anyway, and the flag stays False so missing input is not also shown as a bad intercept.
    ''' </summary>
    Public ReadOnly Property IsInterceptAtSTSInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtSTS)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_DTS_INVALID As String = "IsInterceptAtDTSInValid"
    Public ReadOnly Property IsInterceptAtDTSInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtDTS)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_SCS_INVALID As String = "IsInterceptAtSCSInValid"
    Public ReadOnly Property IsInterceptAtSCSInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtSCS)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_DCS_INVALID As String = "IsInterceptAtDCSInValid"
    Public ReadOnly Property IsInterceptAtDCSInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtDCS)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_STS_FFF_INVALID As String = "IsInterceptAtSTSFromFreeFaceInValid"
    Public ReadOnly Property IsInterceptAtSTSFromFreeFaceInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtSTSFromFreeFace)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_DTS_FFF_INVALID As String = "IsInterceptAtDTSFromFreeFaceInValid"
    Public ReadOnly Property IsInterceptAtDTSFromFreeFaceInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtDTSFromFreeFace)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_SCS_FFF_INVALID As String = "IsInterceptAtSCSFromFreeFaceInValid"
    Public ReadOnly Property IsInterceptAtSCSFromFreeFaceInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtSCSFromFreeFace)
        End Get
    End Property

    Public Const PI_IS_INTERCEPT_AT_DCS_FFF_INVALID As String = "IsInterceptAtDCSFromFreeFaceInValid"
    Public ReadOnly Property IsInterceptAtDCSFromFreeFaceInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_interceptAtDCSFromFreeFace)
        End Get
    End Property

    Public Const PI_IS_DISTANCE_INTERCEPT_AT_DTS_FFF_INVALID As String = "IsDistanceInterceptAtDTSFromFreeFaceInValid"
    Public ReadOnly Property IsDistanceInterceptAtDTSFromFreeFaceInValid As Boolean
        Get
            Return Me.ReflectionModel IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_distanceInterceptAtDTSFromFreeFace)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the model from the current pattern, effective rock, loaded explosive, scaling mode
    ''' and slope, then copies every figure out of it. When the model is null, each one becomes NaN,
    ''' and the base class is called last.
    ''' </summary>
    Public Overrides Sub UpdateCalculations()
        ' Only the explosive and the hole diameter gate the model; rock validity is not checked
        ' here.
        Dim hasMissingData As Boolean = Not isExplosiveValid() OrElse Not isHoleDiameterValid()
        ReflectionModel = If(hasMissingData, Nothing, AttenuationReflectionFactory.ConstructReflectionModel(Me.PatternController.Pattern, _currentRock, _loadedExplosive, _isWeightScaled, _attenuationSlope))
        ' With no list yet, one is created holding two markers: the weight-scaled and the
        ' energy-scaled reflection points, each at the default curve's free face stress.
        If OriginalReflectionPointList Is Nothing Then
            OriginalReflectionPointList = New BindingList(Of PointMarker)
            OriginalReflectionPointList.RaiseListChangedEvents = True
            OriginalReflectionPointList.Add(New PointMarker(New Point2(If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SDReflectionPointWeight), If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)), My.Resources.UI_Strings.str_Original_Reflection_Point_Weight, ""))
            OriginalReflectionPointList.Add(New PointMarker(New Point2(If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SDReflectionPointEnergy), If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)), My.Resources.UI_Strings.str_Original_Reflection_Point_Energy, ""))
        ElseIf OriginalReflectionPointList.Count <= 2 Then
            OriginalReflectionPointList.Clear()
            OriginalReflectionPointList.Add(New PointMarker(New Point2(If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SDReflectionPointWeight), If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)), My.Resources.UI_Strings.str_Original_Reflection_Point_Weight, ""))
            OriginalReflectionPointList.Add(New PointMarker(New Point2(If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SDReflectionPointEnergy), If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)), My.Resources.UI_Strings.str_Original_Reflection_Point_Energy, ""))
        End If
        Dim chargeatunit As UnitCharge = UnitChargeFactory.ConstructUnitCharge(Me.PatternController.Pattern, Me._currentRock, Me._loadedExplosive)
        ' The unit charge values panel takes the model directly, including a null model.
        UnitChargeValues.UpdateUnitChargeValues(ReflectionModel)

        '
        'Reflection Model Values
        '
        BoreholeWallScaledDistance = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.SDBoreholeWall)
        ' Scaled distances and the free face stress come from the model's default curve; the
        ' intercepts and ratio below come from the reflection line itself.
        BurdenScaledDistance = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFace)
        ExpectedStressAtFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)

        InterceptAtDCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DCSIntersect)
        InterceptAtDTS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DTSIntersect)
        InterceptAtSCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SCSIntersect)
        InterceptAtSTS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.STSIntersect)

        CSBToTSBRatio = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.CSBToTSBRatio)

        InterceptAtDCSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DCSIntersectFromFreeface)
        InterceptAtDTSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DTSIntersectFromFreeFace)
        InterceptAtSCSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.SCSIntersectFromFreeFace)
        InterceptAtSTSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.STSIntersectFromFreeFace)

        ' Rock strengths are converted from megapascals to kilopascals before StressToVelocity, so
        ' a dynamic compressive strength of 100 MPa goes in as 100000 kPa.
        PPV_At_DCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.DynamicCompressiveStrength, Pressure.unit.megapascal, Pressure.unit.kilopascal)))
        PPV_At_DTS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.DynamicTensileStrength, Pressure.unit.megapascal, Pressure.unit.kilopascal)))
        PPV_At_SCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.StaticCompressiveStrength, Pressure.unit.megapascal, Pressure.unit.kilopascal)))
        PPV_At_STS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.StaticTensileStrength, Pressure.unit.megapascal, Pressure.unit.kilopascal)))
        ' The detonation pressure is read from the explosive properties panel in kilobars, so 50
        ' kbar goes in as 5000000 kPa.
        PPVAtBoreholeWall = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ExplosiveProperties.DetonationPressure, Pressure.unit.kilobar, Pressure.unit.kilopascal)))
        ' This must run after ExpectedStressAtFreeFace is assigned above, since it reads that
        ' property and not the model.
        PPVAtFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ExpectedStressAtFreeFace, Pressure.unit.megapascal, Pressure.unit.kilopascal)))


        ' The scaled intercept is multiplied by the square root of the charge value for the active
        ' scaling: an intercept of 0.5 with a charge of 16 gives 0.5 × 4 = 2. If() evaluates only
        ' the chosen branch, so getSelectedChargeValue runs only when a model exists.
        DistanceInterceptAtDTSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DTSIntersectFromFreeFace * Math.Sqrt(getSelectedChargeValue))

        '
        'Hyperbolic Break Values
        '
        HyperbolicArea = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakArea)
        ' A model can exist without a hyperbolic break; both cases give NaN for every break
        ' figure.
        ReflectionDistance = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.ReflectionDistance)
        ' The distance to the borehole is the break's AValue.
        DistanceToBorehole = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.AValue)
        HyperbolicVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakVolume)
        HyperbolicPowderFactorMass = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.PowderFactorMass)
        HyperbolicPowderFactorVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.PowderFactorVolume)
        HyperbolicTonnage = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.Tonnage)
        HyperbolicEnergyFactorVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.EnergyFactorVolume)
        HyperbolicEnergyFactorMass = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.EnergyFactorWeight)
        BreakoutAngle = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakoutAngle)

        ' The base update runs after every result property here has been refreshed.
        MyBase.UpdateCalculations()
    End Sub

    ''' <summary>
    ''' Dereferences ReflectionModel without checking it, so it must only be called when a model
    ''' exists, as in the guarded expression above.
    ''' </summary>
    Private Function getSelectedChargeValue() As Double
        ' The unit charge comes from the model, so it matches the charge the model was built with.
        Dim uc As UnitCharge = ReflectionModel.UnitCharge
        If uc Is Nothing Then
            Return Double.NaN
        Else
            ' Weight scaling reads uc.Weight, energy scaling reads uc.Energy, matching the scaled
            ' distance units in CurrentSDConverter.
            If IsWeightScaled Then Return uc.Weight Else Return uc.Energy
        End If
    End Function

    ''' <summary>
    ''' A missing ratio (NaN or zero) counts as valid; otherwise spacing over burden must be at
    ''' least 1, so 1.25 passes and 0.8 fails.
    ''' </summary>
    Public Function isSBRatioValid() As Boolean
        Return PatternController.SBRatio.isNanOrZero OrElse PatternController.SBRatio >= 1
    End Function

    ''' <summary>
    ''' Created lazily and reused by the explosive message and validity checks.
    ''' </summary>
    Private _explosiveValidation As ExplosiveValidationObject
    Public ReadOnly Property ExplosiveValidation As ExplosiveValidationObject
        Get
            If _explosiveValidation Is Nothing Then
                _explosiveValidation = New ExplosiveValidationObject
            End If
            Return _explosiveValidation
        End Get
    End Property

    ''' <summary>
    ''' Only a non-empty validation message gets the resource suffix appended; a valid explosive
    ''' yields String.Empty.
    ''' </summary>
    Public Function getExplosiveErrorMessage() As String
        Dim msg As String = ExplosiveValidation.getErrorMessage(SelectedExplosive, True)
        If Not String.IsNullOrEmpty(msg) Then
            Return String.Format("{0}{1}", msg, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the1)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' The result decides in UpdateCalculations whether a model is built at all.
    ''' </summary>
    Public Function isExplosiveValid() As Boolean
        Return ExplosiveValidation.isValid(SelectedExplosive, False)
    End Function

    ''' <summary>
    ''' Created lazily with a fixed set of seven constructor flags and reused by the rock message
    ''' and validity checks.
    ''' </summary>
    Private _rockValidation As RockValidationObject
    Public ReadOnly Property RockValidation As RockValidationObject
        Get
            If _rockValidation Is Nothing Then
                _rockValidation = New RockValidationObject(
                    True, True,
                    True, True,
                    False, False,
                    False)
            End If
            Return _rockValidation
        End Get
    End Property

    ''' <summary>
    ''' Validates CurrentRock, so a custom tensile strength is checked as part of the effective
    ''' rock.
    ''' </summary>
    Public Function getRockErrorMessage() As String
        Dim msg As String = RockValidation.getErrorMessage(CurrentRock, True)
        If Not String.IsNullOrEmpty(msg) Then
            Return String.Format("{0}{1}", msg, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the)
        Else
            Return String.Empty
        End If
    End Function

    Public Function isRockValid() As Boolean
        Return RockValidation.isValid(CurrentRock, False)
    End Function

    ''' <summary>
    ''' Validates ChargeDiameter, which follows the pattern's hole diameter, against the selected
    ''' explosive; the caller supplies the critical diameter text already formatted with its unit.
    ''' </summary>
    Public Function getHoleDiameterInputMessage(critical_diameter_with_unit As String) As String
        Return HoleDiameterValidationObject.getErrorMessage(ChargeDiameter, SelectedExplosive, critical_diameter_with_unit)
    End Function

    ''' <summary>
    ''' Part of the gate in UpdateCalculations, together with isExplosiveValid.
    ''' </summary>
    Public Function isHoleDiameterValid() As Boolean
        Return HoleDiameterValidationObject.isValid(ChargeDiameter, SelectedExplosive)
    End Function

    ''' <summary>
    ''' With a non-zero, non-NaN stress and a rock present, this returns True when the stress lies
    ''' outside the open band between the dynamic tensile and dynamic compressive strengths. With
    ''' DTS 10 and DCS 150, a stress of 10 counts as outside.
    ''' </summary>
    Public Function isCSBToTSBRatioinvalid() As Boolean
        If Not ExpectedStressAtFreeFace.isNanOrZero AndAlso CurrentRock IsNot Nothing Then
            ' The stress and the strengths are compared directly; the PPV conversions above treat
            ' all of them as megapascals.
            Return Not (ExpectedStressAtFreeFace < CurrentRock.DynamicCompressiveStrength AndAlso ExpectedStressAtFreeFace > CurrentRock.DynamicTensileStrength)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' NaN stress or no rock gives True. Otherwise the stress must lie strictly between DTS and
    ''' DCS, and a zero stress is tested against those bounds like any other value.
    ''' </summary>
    Public Function isCSBToTSBRatioValid() As Boolean
        If Double.IsNaN(ExpectedStressAtFreeFace) OrElse CurrentRock Is Nothing Then
            Return True
        Else
            Return ExpectedStressAtFreeFace < CurrentRock.DynamicCompressiveStrength AndAlso ExpectedStressAtFreeFace > CurrentRock.DynamicTensileStrength
        End If
    End Function

    ''' <summary>
    ''' Returns the exceeds message above DCS, the below message under DTS, and String.Empty
    ''' otherwise. A NaN stress fails both comparisons and so also yields String.Empty.
    ''' </summary>
    Public Function GetCSBToTSBRatioErrorMessage() As String
        If ExpectedStressAtFreeFace <> Double.NaN Then
            If CurrentRock IsNot Nothing Then
                ' A stress exactly equal to either bound matches neither branch and gets no
                ' message.
                If ExpectedStressAtFreeFace > CurrentRock.DynamicCompressiveStrength Then
                    Return My.Resources.UI_Strings.str_The_stress_at_the_free_face_exceeds_the
                ElseIf ExpectedStressAtFreeFace < CurrentRock.DynamicTensileStrength Then
                    Return My.Resources.UI_Strings.str_The_stress_at_the_free_face_is_below_the
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Clear resets the charge diameter, explosive, rock and comments; the pattern, markers,
    ''' scaling and slope keep their values.
    ''' </summary>
    Public Sub Clear()
        ChargeDiameter = Double.NaN
        SelectedExplosive = Nothing
        SelectedRock = Nothing
        Comments = String.Empty

        ' The field is written directly and then notified, so the rock is not rebuilt again before
        ' the final recalculation.
        _customStaticTensileStrength = Double.NaN
        OnPropertyChanged("CustomStaticTensileStrength")
        UpdateCalculations()
    End Sub

    ''' <summary>
    ''' This compares the derived CurrentRock and LoadedExplosive, not the raw selections, so two
    ''' controllers whose choices produce equal effective objects count as equivalent. Rock type
    ''' index, range position, name and the original reflection points are not compared.
    ''' </summary>
    Public Function IsDataEquivalent(other As ReflectionController) As Boolean
        If other Is Nothing Then
            Return False
        ElseIf Me Is other Then
            Return True
        ElseIf Not ChargeDiameter.EffectivelyEquals(other.ChargeDiameter, 0.00001) Then
            Return False
        ElseIf (CurrentRock Is Nothing) Xor (other.CurrentRock Is Nothing) Then
            Return False
        ElseIf CurrentRock IsNot Nothing AndAlso Not CurrentRock.Equals(other.CurrentRock) Then
            Return False
        ElseIf (Me.LoadedExplosive Is Nothing) Xor (other.LoadedExplosive Is Nothing) Then
            Return False
        ElseIf Me.LoadedExplosive IsNot Nothing AndAlso Not Me.LoadedExplosive.Equals(other.LoadedExplosive) Then
            Return False
        End If


        ' Tolerance comparisons use 0.00001, so 2.000001 and 2.000005 count as equal.
        If Not CustomStaticTensileStrength.EffectivelyEquals(other.CustomStaticTensileStrength, 0.00001) Then
            Return False
        ElseIf UseCustomStaticTensileStrength <> other.UseCustomStaticTensileStrength Then
            Return False
        End If


        ' The pattern is compared through its own equivalence check, and the markers through
        ' SequenceEqual, so the same markers in a different order count as different.
        If Not PatternController.IsDataEquivalent(other.PatternController) Then
            Return False
        ElseIf Not PointMarkers.SequenceEqual(other.PointMarkers) Then
            Return False
        End If


        If IsWeightScaled <> other.IsWeightScaled Then
            Return False
        ElseIf Not AttenuationSlope.EffectivelyEquals(other.AttenuationSlope, 0.00001) Then
            Return False
        End If


        ' The VB string operator treats Nothing and an empty string as equal, so a cleared comment
        ' and a never-set one match.
        If Comments <> other.Comments Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Empty means equivalent to a freshly constructed controller with default field values.
    ''' </summary>
    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            Return Me.IsDataEquivalent(New ReflectionController)
        End Get
    End Property

    ''' <summary>
    ''' Declared privately to implement the interface event, so handlers attach through
    ''' IRequestAttenuationData.
    ''' </summary>
    Private Event RequestAttenuationValues As IRequestAttenuationData.RequestAttenuationValuesEventHandler Implements IRequestAttenuationData.RequestAttenuationValues

    ''' <summary>
    ''' Only the slope is applied, through AttenuationSlope, so the rock type becomes Custom and the
    ''' model is rebuilt.
    ''' </summary>
    Public Sub UpdateValues(slope As Double, intercept As Double) Implements IRequestAttenuationData.UpdateValues
        AttenuationSlope = slope
    End Sub

    ''' <summary>
    ''' Raises the request with this controller as sender; the handler is expected to answer through
    ''' UpdateValues.
    ''' </summary>
    Public Sub RequestAttenuationData()
        RaiseEvent RequestAttenuationValues(Me)
    End Sub

    ''' <summary>
    ''' Handler for the pattern's PatternChanged event, attached when PatternController is first
    ''' created.
    ''' </summary>
    Private Sub OnPatternChanged(sender As Object, e As EventArgs)
        ' The hole diameter is used as the charge diameter. Because the ChargeDiameter setter only
        ' rebuilds the loaded explosive, the recalculation on the next line is what refreshes the
        ' results.
        ChargeDiameter = PatternController.HoleDiameter
        UpdateCalculations()
    End Sub
End Class
