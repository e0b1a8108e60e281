' Holds the inputs of a blast reflection calculation: pattern, explosive, charge diameter, rock,
' weight or energy scaling and attenuation slope. It rebuilds an AttenuationReflectionModel2 when
' an input that feeds it changes, then copies the model's results into change-notifying output
' properties. Control reaches UpdateCalculations along a few paths. A pattern change runs
' ApplyPatternChange, which may change CurrentChargeDiameter. The explosive and diameter setters
' rebuild CurrentLoadedExplosive. The setters for the loaded explosive, rock, scaling flag and
' slope each recompute directly. When the factory yields no model, every output becomes NaN.
' IsDataEquivalent compares only the inputs, and IsEmpty uses it against a freshly built instance.
Option Infer On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.CompilerServices
Imports DevComponents.Editors
Imports calmeZo.Aegis.UI.Controls.CustomControls
Imports calmeZo.Utilities
Imports calmeZo.Aegis.UI.Controls
Imports calmeZo.Aegis.UI
Imports System.Linq
Imports calmeZo
Imports UUBase.Common

Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Imports UUBase.Extensions.DoubleExtensions
Imports UUBase
Imports UUBase.Graphing
Imports UUBase.Project
Imports UUBase.Report.Generation
Imports UUBase.Units

Public Class ReflectionViewController : Inherits AbstractCalculatorController

    ''' <summary>
    ''' Leaves every input at its default and runs no calculation; IsEmpty builds one of these as
    ''' the baseline of an unused controller.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>The reflection step of the blast design workflow as a saved workbook kept it.</summary>
    Public Sub New(isWeightScaled As Boolean, comments As String, markers As List(Of PointMarker), originalMarkers As List(Of PointMarker))
        ' The scaling flag is set first through its property, so a True value already runs
        ' UpdateCalculations. That run can seed OriginalReflectionPointList, which the saved
        ' originals then replace two lines down.
        Me.IsWeightScaled = isWeightScaled
        ' The saved markers are appended to the lazily created PointMarkers list, which
        ' IsDataEquivalent compares in order.
        If markers IsNot Nothing Then PointMarkers.AddRange(markers)
        ' BindingList wraps the given list rather than copying its items, and assigning through
        ' the property also turns on list-change events and raises the change notification. Once
        ' this list holds two or more entries, UpdateCalculations no longer rebuilds it.
        If originalMarkers IsNot Nothing Then Me.OriginalReflectionPointList = New BindingList(Of PointMarker)(originalMarkers)
        Me.Comments = comments
    End Sub

#Region "Inputs"
    '--------------------------------
    'Inputs-----------------------------------------------------------------
    '-------------------------------------------
    '--------------------------------

#Region "BasicPatternController"

    ''' <summary>
    ''' Created on first use, so the PatternChanged handler is attached exactly once, to the only
    ''' pattern controller this class ever holds.
    ''' </summary>
    Private _currentPatternController As BasicPatternController
    Public ReadOnly Property CurrentPatternController As BasicPatternController
        Get
            If _currentPatternController Is Nothing Then
                _currentPatternController = New BasicPatternController

                ' Every pattern edit reaches ApplyPatternChange through this handler. That method
                ' reads the backing field directly, which is only valid because the handler exists
                ' only after the field is set.
                AddHandler _currentPatternController.PatternChanged, AddressOf Me.CurrentPatternController_PatternChanged
            End If
            Return _currentPatternController
        End Get
    End Property

#End Region

#Region "CurrentExplosive"
    ''' <summary>
    ''' Raw explosive choice; calculations use CurrentLoadedExplosive, which is built from this
    ''' value together with the charge diameter.
    ''' </summary>
    Protected _currentExplosive As Explosive

    Public Const PI_CURRENT_EXPLOSIVE As String = "CurrentExplosive"
    Public Property CurrentExplosive As Explosive
        Get
            Return _currentExplosive
        End Get
        Set(ByVal value As Explosive)
            ' Shared Object.Equals handles Nothing on either side, so clearing an already cleared
            ' explosive raises nothing and recomputes nothing.
            If Equals(_currentExplosive, value) Then
                Exit Property
            End If
            ' The field must be stored before the factory call, because the factory reads
            ' _currentExplosive. The CurrentLoadedExplosive assignment then runs the recompute,
            ' but only if the factory's result differs from the current one.
            _currentExplosive = value
            'Update the current loaded explosive
            CurrentLoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(_currentExplosive, _currentChargeDiameter)
            'Update the explosive properties
            CurrentExplosiveProperties.Update(_currentExplosive)
            OnPropertyChanged(NameOf(CurrentExplosive))
        End Set
    End Property

#End Region

#Region "CurrentChargeDiameter"
    Private _currentChargeDiameter As Double
    Public Const PI_CURRENT_CHARGE_DIAMETER As String = "CurrentChargeDiameter"

    ''' <summary>
    ''' Changed only by ApplyPatternChange from the pattern's hole diameter; the private setter
    ''' keeps outside code from desynchronising it from the pattern.
    ''' </summary>
    Public Property CurrentChargeDiameter As Double
        Get
            Return _currentChargeDiameter
        End Get
        Private Set(ByVal value As Double)
            ' The field starts at zero, so a pattern that reports a zero diameter changes nothing
            ' here and does not rebuild the loaded explosive.
            If value _
            .EffectivelyEquals(_currentChargeDiameter, 0.00001) Then
                Exit Property
            End If
            _currentChargeDiameter = value
            CurrentLoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(_currentExplosive, _currentChargeDiameter)

            OnPropertyChanged(NameOf(CurrentChargeDiameter))
        End Set
    End Property

#End Region

#Region "CurrentLoadedExplosive"
    ''' <summary>
    ''' The explosive combined with the charge diameter; it is the only explosive input passed to
    ''' the reflection factory and compared by IsDataEquivalent.
    ''' </summary>
    Private _currentLoadedExplosive As LoadedExplosive
    Public Const PI_CURRENT_LOADED_EXPLOSIVE As String = "CurrentLoadedExplosive"

    Public Property CurrentLoadedExplosive As LoadedExplosive
        Get
            Return _currentLoadedExplosive
        End Get
        Private Set(ByVal value As LoadedExplosive)
            ' When the factory returns an equal object, this exit skips both the properties update
            ' and the recompute.
            If Equals(_currentLoadedExplosive, value) Then
                Exit Property
            End If
            _currentLoadedExplosive = value
            CurrentExplosiveProperties.Update(_currentLoadedExplosive)
            UpdateCalculations()
            OnPropertyChanged(NameOf(CurrentLoadedExplosive))
        End Set
    End Property
#End Region

#Region "CurrentExplosiveProperties"
    Private _currentExplosiveProperties As ExplosiveReadonlyController

    ''' <summary>
    ''' Read-only display of the explosive's properties, created on first access; UpdateCalculations
    ''' reads its DetonationPressure for the borehole wall velocity.
    ''' </summary>
    Public ReadOnly Property CurrentExplosiveProperties As ExplosiveReadonlyController
        Get
            If _currentExplosiveProperties Is Nothing Then
                _currentExplosiveProperties = New ExplosiveReadonlyController()
            End If
            Return _currentExplosiveProperties
        End Get
    End Property
#End Region

#Region "RockController"
    Protected _selectedRock As Rock

    Public Const PI_SELECTED_ROCK As String = "SelectedRock"
    Public Property SelectedRock As Rock
        Get
            ' Readers get the result of Clone and never the stored field, and Nothing when no rock
            ' is set. UpdateCalculations bypasses this by passing _selectedRock to the factory,
            ' while IsDataEquivalent and the CSB/TSB checks call Clone on each access.
            If Me._selectedRock IsNot Nothing Then
                Return Me._selectedRock.Clone()
            End If
            Return Nothing
        End Get
        Set(ByVal value As Rock)
            ' The comparison and the assignment use the caller's object itself, not a clone of it.
            If Equals(_selectedRock, value) Then
                Exit Property
            End If
            _selectedRock = value
            'Update the rock properties
            SelectedRockProperties.Update(_selectedRock)
            UpdateCalculations()

            OnPropertyChanged(NameOf(SelectedRock))
        End Set
    End Property
#End Region

#Region "SelectedRockProperties"
    Private _selectedRockProperties As RockReadonlyController

    Public ReadOnly Property SelectedRockProperties As RockReadonlyController
        Get
            If _selectedRockProperties Is Nothing Then
                _selectedRockProperties = New RockReadonlyController()
            End If
            Return _selectedRockProperties
        End Get
    End Property
#End Region

#Region "IsWeightScaled"
    Private _isWeightScaled As Boolean

    Public Const PI_IS_WEIGHT_SCALED As String = "IsWeightScaled"
    ''' <summary>
    ''' Chooses between weight-based and energy-based scaled distance; it drives the converter, the
    ''' unit charge amount in GetUnitChargeAmount and the factory's model.
    ''' </summary>
    Public Property IsWeightScaled As Boolean
        Get
            Return _isWeightScaled
        End Get
        Set(ByVal value As Boolean)
            If _isWeightScaled = value Then
                Exit Property
            End If
            _isWeightScaled = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(IsWeightScaled))
            ' CurrentSDConverter has no backing field and depends only on this flag, so its change
            ' notification is raised by hand here.
            OnPropertyChanged(PI_SCALED_DISTANCE_CONVERTER)
        End Set
    End Property

#End Region

    Public Const PI_SCALED_DISTANCE_CONVERTER As String = "CurrentSDConverter"
    ''' <summary>
    ''' A new converter is built on each read: the cylindrical scaled distance converter when
    ''' weight-scaled, otherwise the energy-based one, each between metric and imperial units.
    ''' </summary>
    Public ReadOnly Property CurrentSDConverter As UnitConverter
        Get

            If IsWeightScaled Then
                Return New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.Metric, CylindricalScaledDistance.unit.Imperial)
            Else
                Return New CylindricalScaledDistanceByEnergyConverter(CylindricalScaledDistanceByEnergy.unit.Metric, CylindricalScaledDistanceByEnergy.unit.Imperial)
            End If

        End Get
    End Property


#Region "AttenuationSlope"
    Private _attenuationSlope As Double

    Public Const PI_ATTENUATION_SLOPE As String = "AttenuationSlope"
    ''' <summary>
    ''' Starts at zero; UpdateCalculations passes the stored field straight to the reflection
    ''' factory.
    ''' </summary>
    Public Property AttenuationSlope As Double
        Get
            Return _attenuationSlope
        End Get
        Set(ByVal value As Double)
            ' Changes within the 0.00001 tolerance of EffectivelyEquals are ignored, so tiny edits
            ' neither recompute nor notify.
            If Not Me._attenuationSlope _
            .EffectivelyEquals(value, 0.00001) Then
                _attenuationSlope = value
                UpdateCalculations()
                OnPropertyChanged(NameOf(AttenuationSlope))
            End If
        End Set
    End Property

#End Region

    '----------------------------------------------------------------------------------
    'Known Ground Motion----------------------------------------------------------------
    '----------------------------------------------------------------------------------

#Region "PPV_At_DTS"
    Private _ppvAtDTS As Double

    Public Const PI_PPV_AT_DTS As String = "PPV_At_DTS"
    ''' <summary>
    ''' These six particle velocity outputs have public setters without an equality check. Because
    ''' UpdateCalculations writes all of them on every run, each run raises their notifications even
    ''' when the values are unchanged.
    ''' </summary>
    Public Property PPV_At_DTS As Double
        Get
            Return _ppvAtDTS
        End Get
        Set(ByVal value As Double)
            _ppvAtDTS = value
            OnPropertyChanged(NameOf(PPV_At_DTS))
        End Set
    End Property

#End Region

#Region "PPV_At_DCS"
    Private _ppvAtDCS As Double

    Public Const PI_PPV_AT_DCS As String = "PPV_At_DCS"
    Public Property PPV_At_DCS As Double
        Get
            Return _ppvAtDCS
        End Get
        Set(ByVal value As Double)
            _ppvAtDCS = value
            OnPropertyChanged(NameOf(PPV_At_DCS))
        End Set
    End Property

#End Region

#Region "PPV_At_STS"
    Private _ppvAtSTS As Double

    Public Const PI_PPV_AT_STS As String = "PPV_At_STS"
    Public Property PPV_At_STS As Double
        Get
            Return _ppvAtSTS
        End Get
        Set(ByVal value As Double)
            _ppvAtSTS = value
            OnPropertyChanged(NameOf(PPV_At_STS))
        End Set
    End Property

#End Region

#Region "PPV_At_SCS"
    Private _ppvAtSCS As Double

    Public Const PI_PPV_AT_SCS As String = "PPV_At_SCS"
    Public Property PPV_At_SCS As Double
        Get
            Return _ppvAtSCS
        End Get
        Set(ByVal value As Double)
            _ppvAtSCS = value
            OnPropertyChanged(NameOf(PPV_At_SCS))
        End Set
    End Property

#End Region

#Region "PPVAtBoreholeWall"
    Private _ppvAtBoreholeWall As Double

    Public Const PI_PPV_AT_BOREHOLE_WALL As String = "PPVAtBoreholeWall"
    ''' <summary>
    ''' Velocity derived from the explosive's detonation pressure, which UpdateCalculations treats
    ''' as MPa and converts to bar.
    ''' </summary>
    Public Property PPVAtBoreholeWall As Double
        Get
            Return _ppvAtBoreholeWall
        End Get
        Set(ByVal value As Double)
            _ppvAtBoreholeWall = value
            OnPropertyChanged(NameOf(PPVAtBoreholeWall))
        End Set
    End Property

#End Region

#Region "PPVAtFreeFace"
    Private _ppvAtFreeFace As Double

    Public Const PI_PPV_AT_FREE_FACE As String = "PPVAtFreeFace"
    Public Property PPVAtFreeFace As Double
        Get
            Return _ppvAtFreeFace
        End Get
        Set(ByVal value As Double)
            _ppvAtFreeFace = value
            OnPropertyChanged(NameOf(PPVAtFreeFace))
        End Set
    End Property

#End Region

    '----------------------------------------------------------------------------------
    'Unit Charge------------------------------------------------------------------
    '---------------------------------------------------------------
#Region "UnitChargeValues"
    Private _unitChargeValues As UnitChargeCalculatedValues

    ''' <summary>
    ''' Created on first access and refreshed from the reflection model on each UpdateCalculations
    ''' run, including runs where the model is Nothing.
    ''' </summary>
    Public ReadOnly Property UnitChargeValues As UnitChargeCalculatedValues
        Get
            If _unitChargeValues Is Nothing Then
                _unitChargeValues = New UnitChargeCalculatedValues()
            End If
            Return _unitChargeValues
        End Get
    End Property
#End Region

    '-------------------------------
    '----------------------------------------------------------------------------------
    'Velocity Attenuation-------------------------------------------------------------
    '-----------------------------------------------------------------
    'Inputs-----------------------------------------------------------------
#Region "BlastRadius"
    Private _blastRadius As Double

    Public Const PI_BLAST_RADIUS As String = "BlastRadius"
    ''' <summary>
    ''' The stored value is shown only while InterceptAtDTSFromFreeFace is positive. A NaN intercept
    ''' fails the &gt; 0 test, so it also yields NaN.
    ''' </summary>
    Public Property BlastRadius As Double
        Get
            If InterceptAtDTSFromFreeFace > 0 Then
                Return _blastRadius
            Else
                Return Double.NaN
            End If
        End Get
        Set(ByVal value As Double)
            ' The setter compares against the raw field, not the getter. Writing a value while the
            ' getter shows NaN still stores it, and the value appears once the intercept turns
            ' positive.
            If value = _blastRadius Then
                Exit Property
            End If
            _blastRadius = value
            OnPropertyChanged(NameOf(BlastRadius))
        End Set
    End Property
#End Region

#Region "CSBToTSBRatio"
    Private _csbToTsbRatio As Double

    Public Const PI_CSB_TO_TSB_RATIO As String = "CSBToTSBRatio"
    ''' <summary>
    ''' Output copied from the model's reflection line; NaN when there is no model.
    ''' </summary>
    Public Property CSBToTSBRatio As Double
        Get
            Return _csbToTsbRatio
        End Get
        Set(ByVal value As Double)
            If Not value _
                .EffectivelyEquals(_csbToTsbRatio, 0.00001) Then
                _csbToTsbRatio = value
                OnPropertyChanged(NameOf(CSBToTSBRatio))
            End If
        End Set
    End Property

#End Region

#Region "BoreholeWallScaledDistance"
    Private _boreholeWallScaledDistance As Double

    Public Const PI_BOREHOLE_WALL_SCALED_DISTANCE As String = "BoreholeWallScaledDistance"
    ''' <summary>
    ''' Scaled distance from the default curve at the borehole wall; the setter's comparison reads
    ''' the getter, which returns the same field.
    ''' </summary>
    Public Property BoreholeWallScaledDistance As Double
        Get
            Return _boreholeWallScaledDistance
        End Get
        Set(ByVal value As Double)
            If value _
            .EffectivelyEquals(BoreholeWallScaledDistance, 0.00001) Then
                Exit Property
            End If
            _boreholeWallScaledDistance = value
            OnPropertyChanged(NameOf(BoreholeWallScaledDistance))
        End Set
    End Property

#End Region

#Region "BurdenScaledDistance"
    Private _burdenScaledDistance As Double

    Public Const PI_BURDEN_SCALED_DISTANCE As String = "BurdenScaledDistance"
    Public Property BurdenScaledDistance As Double
        Get
            Return _burdenScaledDistance
        End Get
        Set(ByVal value As Double)
            If Not value _
            .EffectivelyEquals(Me._burdenScaledDistance, 0.00001) Then
                _burdenScaledDistance = value
                OnPropertyChanged(NameOf(BurdenScaledDistance))
            End If
        End Set
    End Property

#End Region

#Region "ExpectedStressAtFreeFace"
    Private _expectedStressAtFreeFace As Double

    Public Const PI_EXPECTED_STRESS_AT_FREE_FACE As String = "ExpectedStressAtFreeFace"
    Public Property ExpectedStressAtFreeFace As Double
        Get
            Return Me._expectedStressAtFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
            .EffectivelyEquals(Me._expectedStressAtFreeFace, 0.00001) Then
                Me._expectedStressAtFreeFace = value
                OnPropertyChanged(NameOf(ExpectedStressAtFreeFace))
            End If
        End Set
    End Property
#End Region

    'InterceptAtSTS
#Region "InterceptAtSTS"
    ''' <summary>
    ''' The eight intercept outputs that follow share one pattern. Each is copied from the model's
    ''' reflection line in UpdateCalculations, becomes NaN without a model, and notifies only when
    ''' the change exceeds the 0.00001 tolerance.
    ''' </summary>
    Private _interceptAtSTS As Double

    Public Const PI_INTERCEPT_AT_STS As String = "InterceptAtSTS"
    Public Property InterceptAtSTS As Double
        Get
            Return Me._interceptAtSTS
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtSTS, 0.00001) Then
                Me._interceptAtSTS = value
                OnPropertyChanged(NameOf(InterceptAtSTS))
            End If
        End Set
    End Property
#End Region


    'InterceptAtDTS
#Region "InterceptAtDTS"
    Private _interceptAtDTS As Double

    Public Const PI_INTERCEPT_AT_DTS As String = "InterceptAtDTS"
    Public Property InterceptAtDTS As Double
        Get
            Return Me._interceptAtDTS
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtDTS, 0.00001) Then
                Me._interceptAtDTS = value
                OnPropertyChanged(NameOf(InterceptAtDTS))
            End If
        End Set
    End Property
#End Region


    'InterceptAtSCS
#Region "InterceptAtSCS"
    Private _interceptAtSCS As Double

    Public Const PI_INTERCEPT_AT_SCS As String = "InterceptAtSCS"
    Public Property InterceptAtSCS As Double
        Get
            Return Me._interceptAtSCS
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtSCS, 0.00001) Then
                Me._interceptAtSCS = value
                OnPropertyChanged(NameOf(InterceptAtSCS))
            End If
        End Set
    End Property
#End Region

    'InterceptAtDCS
#Region "InterceptAtDCS"
    Private _interceptAtDCS As Double

    Public Const PI_INTERCEPT_AT_DCS As String = "InterceptAtDCS"
    Public Property InterceptAtDCS As Double
        Get
            Return Me._interceptAtDCS
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(_interceptAtDCS, 0.00001) Then
                _interceptAtDCS = value
                OnPropertyChanged(NameOf(InterceptAtDCS))
            End If
        End Set
    End Property
#End Region


    'InterceptAtSTS
#Region "InterceptAtSTSFromFreeFace"
    Private _interceptAtSTSFromFreeFace As Double

    Public Const PI_INTERCEPT_AT_STSFromFreeFace As String = "InterceptAtSTSFromFreeFace"
    Public Property InterceptAtSTSFromFreeFace As Double
        Get
            Return Me._interceptAtSTSFromFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtSTSFromFreeFace, 0.00001) Then
                Me._interceptAtSTSFromFreeFace = value
                OnPropertyChanged(NameOf(InterceptAtSTSFromFreeFace))
            End If
        End Set
    End Property
#End Region


    'InterceptAtDTS
#Region "InterceptAtDTSFromFreeFace"
    Private _interceptAtDTSFromFreeFace As Double

    Public Const PI_INTERCEPT_AT_DTSFromFreeFace As String = "InterceptAtDTSFromFreeFace"
    Public Property InterceptAtDTSFromFreeFace As Double
        Get
            Return Me._interceptAtDTSFromFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtDTSFromFreeFace, 0.00001) Then
                Me._interceptAtDTSFromFreeFace = value
                OnPropertyChanged(NameOf(InterceptAtDTSFromFreeFace))
            End If
        End Set
    End Property
#End Region


    'InterceptAtSCS
#Region "InterceptAtSCSFromFreeFace"
    Private _interceptAtSCSFromFreeFace As Double

    Public Const PI_INTERCEPT_AT_SCSFromFreeFace As String = "InterceptAtSCSFromFreeFace"
    Public Property InterceptAtSCSFromFreeFace As Double
        Get
            Return Me._interceptAtSCSFromFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtSCSFromFreeFace, 0.00001) Then
                Me._interceptAtSCSFromFreeFace = value
                OnPropertyChanged(NameOf(InterceptAtSCSFromFreeFace))
            End If
        End Set
    End Property
#End Region


    'InterceptAtDCS
#Region "InterceptAtDCSFromFreeFace"
    Private _interceptAtDCSFromFreeFace As Double

    Public Const PI_INTERCEPT_AT_DCSFromFreeFace As String = "InterceptAtDCSFromFreeFace"
    Public Property InterceptAtDCSFromFreeFace As Double
        Get
            Return Me._interceptAtDCSFromFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._interceptAtDCSFromFreeFace, 0.00001) Then
                Me._interceptAtDCSFromFreeFace = value
                OnPropertyChanged(NameOf(InterceptAtDCSFromFreeFace))
            End If
        End Set
    End Property
#End Region

#Region "DistanceInterceptAtDTSFromFreeFace"
    Private _distanceInterceptAtDTSFromFreeFace As Double

    Public Const PI_DISTANCE_INTERCEPT_AT_DTSFromFreeFace As String = "DistanceInterceptAtDTSFromFreeFace"
    ''' <summary>
    ''' Derived output rather than a copy: the free-face DTS intercept multiplied by the square root
    ''' of the unit charge weight or energy.
    ''' </summary>
    Public Property DistanceInterceptAtDTSFromFreeFace As Double
        Get
            Return Me._distanceInterceptAtDTSFromFreeFace
        End Get
        Set(ByVal value As Double)
            If Not value _
        .EffectivelyEquals(Me._distanceInterceptAtDTSFromFreeFace, 0.00001) Then
                Me._distanceInterceptAtDTSFromFreeFace = value
                OnPropertyChanged(NameOf(DistanceInterceptAtDTSFromFreeFace))
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Outputs"

#Region "ReflectionModel"
    Private _reflectionModel As AttenuationReflectionModel2
    Public Const PI_REFLECTION_MODEL As String = "ReflectionModel"

    ''' <summary>
    ''' Only UpdateCalculations assigns this. It holds the latest factory result, which may be
    ''' Nothing, and every other output is read from it.
    ''' </summary>
    Public Property ReflectionModel As AttenuationReflectionModel2
        Get
            Return _reflectionModel
        End Get
        Private Set(ByVal value As AttenuationReflectionModel2)
            ' Shared Equals compares by value if the model type overrides it, so an equal rebuilt
            ' model keeps the old reference and raises no notification.
            If Not Equals(_reflectionModel, value) Then
                _reflectionModel = value
                OnPropertyChanged(NameOf(ReflectionModel))
            End If
        End Set
    End Property

#End Region

#Region "OriginalReflectionPointList"
    Public Const PI_ORIGINAL_RELFECTION_POINT_LIST As String = "OriginalReflectionPointList"

    Private WithEvents _originalReflectionPointList As BindingList(Of PointMarker)

    ''' <summary>
    ''' Two reference points marking where the original reflection line sits on the chart, once for
    ''' weight scaling and once for energy scaling.
    ''' </summary>
    Public Property OriginalReflectionPointList As BindingList(Of PointMarker)
        Get
            Return _originalReflectionPointList
        End Get
        Set(ByVal value As BindingList(Of PointMarker))
            ' Reference comparison: assigning the same list object again raises nothing, while a
            ' different list with identical contents still replaces the old one and notifies.
            If value IsNot Me._originalReflectionPointList Then
                Me._originalReflectionPointList = value
                If Me._originalReflectionPointList IsNot Nothing Then
                    ' Turned on so item additions and the Clear in UpdateCalculations reach bound
                    ' views as list-change events.
                    Me._originalReflectionPointList.RaiseListChangedEvents = True
                End If
                OnPropertyChanged(PI_ORIGINAL_RELFECTION_POINT_LIST)
            End If
        End Set
    End Property

#End Region

#Region "ReflectionDistance"
    Private _reflectionDistance As Double

    Public Const PI_REFLECTION_DISTANCE As String = "ReflectionDistance"
    ''' <summary>
    ''' This and the hyperbolic outputs below come from the model's HyperbolicBreak. They are NaN
    ''' when either the model or its HyperbolicBreak is missing.
    ''' </summary>
    Public Property ReflectionDistance As Double
        Get
            Return _reflectionDistance
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(Me._reflectionDistance, 0.00001) Then
                _reflectionDistance = value
                OnPropertyChanged(NameOf(ReflectionDistance))
            End If
        End Set
    End Property
#End Region

#Region "DistanceToBorehole"
    Private _distanceToBorehole As Double
    Public Const PI_DISTANCE_TO_BOREHOLE As String = "DistanceToBorehole"

    ''' <summary>
    ''' Copied from the hyperbolic break's AValue in UpdateCalculations.
    ''' </summary>
    Public Property DistanceToBorehole As Double
        Get
            Return _distanceToBorehole
        End Get
        Private Set(ByVal value As Double)
            If Not value _
            .EffectivelyEquals(_distanceToBorehole, 0.00001) Then
                _distanceToBorehole = value
                OnPropertyChanged(NameOf(DistanceToBorehole))
            End If
        End Set
    End Property


#End Region

#Region "HyperbolicArea"
    Private _hyperbolicArea As Double

    Public Const PI_HYPERBOLIC_AREA As String = "HyperbolicArea"
    Public Property HyperbolicArea As Double
        Get
            Return _hyperbolicArea
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(Me._hyperbolicArea, 0.00001) Then
                Me._hyperbolicArea = value
                OnPropertyChanged(NameOf(HyperbolicArea))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicVolume"
    Private _hyperbolicVolume As Double

    Public Const PI_HYPERBOLIC_VOLUME As String = "HyperbolicVolume"
    Public Property HyperbolicVolume As Double
        Get
            Return _hyperbolicVolume
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicVolume, 0.00001) Then
                _hyperbolicVolume = value
                OnPropertyChanged(NameOf(HyperbolicVolume))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicPowderFactorVolume"
    Private _hyperbolicPowderFactorVolume As Double

    Public Const PI_HYPERBOLIC_POWDER_FACTOR_VOLUME As String = "HyperbolicPowderFactorVolume"
    Public Property HyperbolicPowderFactorVolume As Double
        Get
            Return _hyperbolicPowderFactorVolume
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicPowderFactorVolume, 0.00001) Then
                _hyperbolicPowderFactorVolume = value
                OnPropertyChanged(NameOf(HyperbolicPowderFactorVolume))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicPowderFactorMass"
    Private _hyperbolicPowderFactorMass As Double

    Public Const PI_HYPERBOLIC_POWDER_FACTOR_MASS As String = "HyperbolicPowderFactorMass"
    Public Property HyperbolicPowderFactorMass As Double
        Get
            Return _hyperbolicPowderFactorMass
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicPowderFactorMass, 0.00001) Then
                _hyperbolicPowderFactorMass = value
                OnPropertyChanged(NameOf(HyperbolicPowderFactorMass))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicTonnage"
    Private _hyperbolicTonnage As Double

    Public Const PI_HYPERBOLIC_TONNAGE As String = "HyperbolicTonnage"
    Public Property HyperbolicTonnage As Double
        Get
            Return _hyperbolicTonnage
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicTonnage, 0.00001) Then
                _hyperbolicTonnage = value
                OnPropertyChanged(NameOf(HyperbolicTonnage))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicEnergyFactorVolume"
    Private _hyperbolicEnergyFactorVolume As Double

    Public Const PI_HYPERBOLIC_ENERGY_FACTOR_VOLUME As String = "HyperbolicEnergyFactorVolume"
    Public Property HyperbolicEnergyFactorVolume As Double
        Get
            Return _hyperbolicEnergyFactorVolume
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicEnergyFactorVolume, 0.00001) Then
                _hyperbolicEnergyFactorVolume = value
                OnPropertyChanged(NameOf(HyperbolicEnergyFactorVolume))
            End If
        End Set
    End Property

#End Region

#Region "HyperbolicEnergyFactorMass"
    Private _hyperbolicEnergyFactorMass As Double

    Public Const PI_HYPERBOLIC_ENERGY_FACTOR_MASS As String = "HyperbolicEnergyFactorMass"
    Public Property HyperbolicEnergyFactorMass As Double
        Get
            Return _hyperbolicEnergyFactorMass
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_hyperbolicEnergyFactorMass, 0.00001) Then
                _hyperbolicEnergyFactorMass = value
                OnPropertyChanged(NameOf(HyperbolicEnergyFactorMass))
            End If
        End Set
    End Property

#End Region

#Region "BreakoutAngle"
    Private _breakoutAngle As Double

    Public Const PI_BREAKOUT_ANGLE As String = "BreakoutAngle"
    Public Property BreakoutAngle As Double
        Get
            Return _breakoutAngle
        End Get
        Private Set(ByVal value As Double)
            If Not value.EffectivelyEquals(_breakoutAngle, 0.00001) Then
                _breakoutAngle = value
                OnPropertyChanged(NameOf(BreakoutAngle))
            End If
        End Set
    End Property

#End Region

    'Velocity Attenuation Outputs
#End Region


#Region "Other Properties"

    ''' <summary>
    ''' Rebuilds the model from the current inputs, seeds the original reflection points if needed,
    ''' and then writes every output. Assignments go through the private setters, so only values
    ''' that actually change raise notifications, apart from the PPV properties, which notify on
    ''' every write. The base class recalculation runs last.
    ''' </summary>
    Public Overrides Sub UpdateCalculations()
        ' Reading CurrentPatternController here creates the pattern controller if needed. The rock
        ' is passed as the stored field, not through the cloning getter, and a Nothing result is
        ' handled by every line below.
        ReflectionModel = AttenuationReflectionFactory.ConstructReflectionModel(CurrentPatternController.Pattern, _selectedRock, _currentLoadedExplosive, _isWeightScaled, _attenuationSlope)
        ' Seeds the list when none exists. If the model is Nothing, the list stays empty, and a
        ' later run with a model fills it through the Count < 2 branch.
        If Me.OriginalReflectionPointList Is Nothing Then
            Me.OriginalReflectionPointList = New BindingList(Of PointMarker)
            Me.OriginalReflectionPointList.RaiseListChangedEvents = True
            If ReflectionModel IsNot Nothing Then
                ' Both markers share the free-face stress as Y; X is the reflection point's scaled
                ' distance, by weight here and by energy on the next line.
                Me.OriginalReflectionPointList.Add(New PointMarker(New Point2(ReflectionModel.ReflectionLine.SDReflectionPointWeight, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress), My.Resources.UI_Strings.str_Original_Reflection_Point_Weight, String.Empty))
                Me.OriginalReflectionPointList.Add(New PointMarker(New Point2(ReflectionModel.ReflectionLine.SDReflectionPointEnergy, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress), My.Resources.UI_Strings.str_Original_Reflection_Point_Energy, String.Empty))
            End If
        ElseIf Me.OriginalReflectionPointList.Count < 2 AndAlso ReflectionModel IsNot Nothing Then
            ' Clearing first guarantees the list ends up holding exactly the weight and energy
            ' pair, with no leftover single entry. Lists with two or more entries, including
            ' restored ones, are never rebuilt.
            Me.OriginalReflectionPointList.Clear()
            Me.OriginalReflectionPointList.Add(New PointMarker(New Point2(ReflectionModel.ReflectionLine.SDReflectionPointWeight, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress), My.Resources.UI_Strings.str_Original_Reflection_Point_Weight, String.Empty))
            Me.OriginalReflectionPointList.Add(New PointMarker(New Point2(ReflectionModel.ReflectionLine.SDReflectionPointEnergy, ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress), My.Resources.UI_Strings.str_Original_Reflection_Point_Energy, String.Empty))
        End If
        UnitChargeFactory.ConstructUnitCharge(CurrentPatternController.Pattern, _selectedRock, _currentLoadedExplosive)
        ' Called even when ReflectionModel is Nothing, so UnitChargeValues must cope with a
        ' missing model.
        UnitChargeValues.UpdateUnitChargeValues(ReflectionModel)
        ' Each output falls back to NaN without a model. VB's If operator evaluates only the
        ' chosen branch, so ReflectionLine is never read from a Nothing model.
        BoreholeWallScaledDistance = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DefaultCurve.SDBoreholeWall)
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
        ' The rock strengths are treated as PSI and converted to bar before StressToVelocity turns
        ' each stress into a particle velocity.
        PPV_At_DCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.DynamicCompressiveStrength, Pressure.unit.PSI, Pressure.unit.bar)))
        PPV_At_DTS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.DynamicTensileStrength, Pressure.unit.PSI, Pressure.unit.bar)))
        PPV_At_SCS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.StaticCompressiveStrength, Pressure.unit.PSI, Pressure.unit.bar)))
        PPV_At_STS = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(ReflectionModel.CurrentRock.StaticTensileStrength, Pressure.unit.PSI, Pressure.unit.bar)))
        ' Unlike the rock strengths, detonation pressure is treated as MPa. The value comes from
        ' the explosive properties view, not from the model's rock.
        PPVAtBoreholeWall = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(CurrentExplosiveProperties.DetonationPressure, Pressure.unit.MPa, Pressure.unit.bar)))
        ' Reads ExpectedStressAtFreeFace, which was assigned a few lines earlier, so this line
        ' must stay after that assignment or it would use the previous run's stress.
        PPVAtFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.StressToVelocity(Pressure.Convert(Me.ExpectedStressAtFreeFace, Pressure.unit.PSI, Pressure.unit.bar)))
        ' The hyperbolic outputs need both a model and a HyperbolicBreak; a model without a break
        ' still yields NaN for all of them.
        HyperbolicArea = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakArea)
        ReflectionDistance = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.ReflectionDistance)
        DistanceToBorehole = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.AValue)
        HyperbolicVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakVolume)
        HyperbolicPowderFactorMass = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.PowderFactorMass)
        HyperbolicPowderFactorVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.PowderFactorVolume)
        HyperbolicTonnage = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.Tonnage)
        HyperbolicEnergyFactorVolume = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.EnergyFactorVolume)
        HyperbolicEnergyFactorMass = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.EnergyFactorWeight)
        BreakoutAngle = If(ReflectionModel Is Nothing OrElse ReflectionModel.HyperbolicBreak Is Nothing, Double.NaN, ReflectionModel.HyperbolicBreak.BreakoutAngle)
        ' GetUnitChargeAmount dereferences ReflectionModel, but the If operator calls it only when
        ' a model exists. Example: an intercept of 2.0 with a unit charge of 25 gives 2.0 ×
        ' Sqrt(25) = 10. A NaN charge, or a negative one under Sqrt, makes the result NaN.
        DistanceInterceptAtDTSFromFreeFace = If(ReflectionModel Is Nothing, Double.NaN, ReflectionModel.ReflectionLine.DTSIntersectFromFreeFace * System.Math.Sqrt(GetUnitChargeAmount()))
        ' The base recalculation runs only after every output above holds its new value.
        MyBase.UpdateCalculations()
    End Sub

    Private Function GetUnitChargeAmount() As Double
        Dim l_ReflectionDistance As Double

        Dim l_Pattern As UnitCharge
        l_Pattern = ReflectionModel.UnitCharge
        ' Without a unit charge the amount is NaN, which carries through the square root to a NaN
        ' distance intercept.
        If l_Pattern Is Nothing Then
            l_ReflectionDistance = Double.NaN
            Return l_ReflectionDistance
        End If
        ' Weight scaling uses the unit charge weight and energy scaling uses its energy, matching
        ' the choice made in CurrentSDConverter.
        If IsWeightScaled Then
            l_ReflectionDistance = l_Pattern.Weight
            Return l_ReflectionDistance
        Else
            l_ReflectionDistance = l_Pattern.Energy
            Return l_ReflectionDistance
        End If
    End Function

    Private _pointMarkers As List(Of PointMarker)

    ''' <summary>
    ''' Created on first access and filled by the restoring constructor; IsDataEquivalent compares
    ''' it element by element in order with SequenceEqual.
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
    ''' <summary>
    ''' The setter has no equality check, so assigning the same marker again still raises the
    ''' notification.
    ''' </summary>
    Public Property ReflectionPointMarker As PointMarker
        Get
            Return _reflectionPointMarker
        End Get
        Set(ByVal value As PointMarker)
            _reflectionPointMarker = value
            OnPropertyChanged(PI_REFLECTION_POINT_MARKER)
        End Set
    End Property


    'When the data changes the output are no longer valid

    Public Function IsDataEquivalent(ByVal other As ReflectionViewController) As Boolean

        ' Compares only inputs: loaded explosive, rock, markers, scaling flag, slope, pattern data
        ' and comments. CurrentExplosive and the charge diameter count only through
        ' CurrentLoadedExplosive, and outputs are never compared.
        If other Is Nothing Then
            Return False
        End If
        If Me Is other Then
            Return True
        End If
        ' Xor is True when exactly one side lacks a loaded explosive, which makes the two unequal.
        ' When both lack one, the next check is skipped.
        If (Me.CurrentLoadedExplosive Is Nothing) Xor (other.CurrentLoadedExplosive Is Nothing) Then
            Return False
        End If
        If Me.CurrentLoadedExplosive IsNot Nothing Then
            If Not CurrentLoadedExplosive.Equals(other.CurrentLoadedExplosive) Then
                Return False
            End If
        End If
        ' SelectedRock goes through the cloning getter on both sides, so equality here relies on
        ' Rock.Equals and not on reference identity.
        If (SelectedRock Is Nothing) Xor (other.SelectedRock Is Nothing) Then
            Return False
        Else
            If Me.SelectedRock IsNot Nothing Then
                If Not SelectedRock.Equals(other.SelectedRock) Then
                    Return False
                End If
            End If
            ' VB string = treats Nothing and an empty string as equal, so a missing comment
            ' matches a blank one. AttenuationSlope uses the same 0.00001 tolerance as its setter.
            Return Me.PointMarkers.SequenceEqual(other.PointMarkers) _
                    AndAlso
                    Me.IsWeightScaled = other.IsWeightScaled _
                    AndAlso
                    Me.AttenuationSlope.EffectivelyEquals(other.AttenuationSlope, 0.00001) _
                    AndAlso
                    Me.CurrentPatternController.IsDataEquivalent(other.CurrentPatternController) _
                    AndAlso
                    Me.Comments = other.Comments
        End If

    End Function

    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            ' A new baseline controller is built on every read. Its pattern controller is created
            ' lazily during the comparison, so the baseline has default pattern data.
            Return IsDataEquivalent(New ReflectionViewController())
        End Get
    End Property

    ''' <summary>
    ''' Reports whether the free-face stress lies strictly between the rock's dynamic tensile and
    ''' dynamic compressive strengths. A NaN stress or a missing rock counts as valid because there
    ''' is nothing to check.
    ''' </summary>
    Public Function isCSBToTSBRatioValid() As Boolean
        If Double.IsNaN(ExpectedStressAtFreeFace) Then
            Return True
        End If
        If SelectedRock Is Nothing Then
            Return True
        End If

        ' Example: with compressive 10000 and tensile 1000, a stress of 5000 is valid. A stress of
        ' 500 is not, and neither is exactly 1000, because both comparisons are strict. Both
        ' strengths are compared in the same units as the stress.
        Return ExpectedStressAtFreeFace < SelectedRock.DynamicCompressiveStrength AndAlso ExpectedStressAtFreeFace > SelectedRock.DynamicTensileStrength

    End Function
    ''' <summary>
    ''' Gives the message that matches the failing side of isCSBToTSBRatioValid, or an empty string
    ''' when there is no stress, no rock or no violation.
    ''' </summary>
    Public Function GetCSBToTSBRatioErrorMessage() As String

        If Double.IsNaN(ExpectedStressAtFreeFace) Then
            Return String.Empty
        End If
        If SelectedRock Is Nothing Then
            Return String.Empty
        End If
        ' The compressive bound is tested first, so that message takes priority; a stress can
        ' exceed only one bound when compressive strength is above tensile strength.
        If ExpectedStressAtFreeFace > SelectedRock.DynamicCompressiveStrength Then
            Return My.Resources.UI_Strings.str_The_stress_at_the_free_face_exceeds_the
        End If
        If ExpectedStressAtFreeFace < SelectedRock.DynamicTensileStrength Then
            Return My.Resources.UI_Strings.str_The_stress_at_the_free_face_is_below_the
        End If

        Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' Raised by the pattern controller whenever its pattern changes.
    ''' </summary>
    Private Sub CurrentPatternController_PatternChanged(sender As Object, e As EventArgs)
        ApplyPatternChange()
    End Sub

    Private Sub ApplyPatternChange()
        ' Setting the diameter may rebuild the loaded explosive and recompute. The explicit
        ' recompute below then picks up pattern edits that leave the diameter unchanged, so a
        ' diameter change runs the calculation twice.
        CurrentChargeDiameter = _currentPatternController.HoleDiameter
        UpdateCalculations()

    End Sub

End Class
