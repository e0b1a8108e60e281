' Derives detonation velocity, pressure and energy figures for one explosive and exposes them as
' change-notifying properties. UpdateCalculations reads the explosive's VOD curve at the critical,
' design and ideal diameters and writes the results through the property setters. Setting
' DesignChargeDiameter to a new value re-runs UpdateCalculations through UpdateCalculationsEvent
' before it raises its own notification. Every setter ignores a value that EffectivelyEquals the
' stored one, so a recalculation that reproduces the same numbers raises no change events.
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Calculations
Imports UUBase.Extensions

''' <summary>
''' Detonation Pattern Calculator Controller.
''' </summary>
Public Class VODPatternCalculatorController
    Inherits ExplosiveDatabaseController


#Region "Constructors"
    ''' <summary>
    ''' Creates the Detonation Pattern Calculator controller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the Detonation Pattern Calculator controller with provided explosive.
    ''' </summary>
    ''' <param name="explosive">The explosive to be calculated.</param>
    Public Sub New(explosive As Explosive)
        MyBase.New()
        Me.Explosive = explosive
    End Sub

#End Region

#Region "Calculations"

    ''' <summary>
    ''' Recomputes every derived figure from the current Explosive; when the debug flag is off or no
    ''' explosive is set, all figures keep their previous values and the base calculation is skipped
    ''' too.
    ''' </summary>
    Public Overrides Sub UpdateCalculations()

        If Not DebugParameters.UseO2CalcVodMppCorrections Then
            Exit Sub
        End If

        If Explosive Is Nothing Then
            Exit Sub
        End If

        ' The base pass runs before any diameter or VOD value below is read, so the later steps
        ' use whatever it leaves in place.
        Call MyBase.UpdateCalculations()
        ' The design diameter is raised to at least the critical diameter only when the explosive
        ' has charge diameters or VOD parameters. For example, with critical 50 and design 40, the
        ' setter stores 50 and re-enters this method, and that nested pass runs the whole
        ' calculation at 50. The nested pass then finds Max(50, 50) unchanged, so the setter does
        ' not fire again and recursion stops after one level. Without charge diameters or VOD
        ' parameters, a design diameter below critical is left as is.
        If Explosive.ChargeDiameters.Count > 0 OrElse Explosive.VODParameters IsNot Nothing Then
            DesignChargeDiameter = Math.Max(CriticalDiameter, _DesignChargeDiameter)
        End If
        ' This reads the field after the clamp above, so the reaction rate diameter always equals
        ' the final design diameter. MidRangeDiameterVOD is therefore the VOD at the design
        ' diameter.
        ReactionRateDiameter = _DesignChargeDiameter
        ' Negative VODs from the curve are floored at 0 for the minimum, mid-range and maximum
        ' values. SampleVelocity on the next line is stored without that floor.
        MinimumDiameterVOD = Math.Max(Explosive.GetVOD(CriticalDiameter), 0)
        MidRangeDiameterVOD = Math.Max(Explosive.GetVOD(ReactionRateDiameter), 0)
        SampleVelocity = Explosive.GetVOD(_DesignChargeDiameter)

        ' The field is read here because the setter on the previous line has already stored the
        ' VOD at the design diameter.
        ReactionExtent = Explosive.CalculateReactionExtent(_SampleVelocity)
        DetonationPressureDesign = UUBase.Common.Core.Calculations.ExplosiveCalculations.CalculateDetonationPressure(Explosive.LoadedDensity, _SampleVelocity)
        BulkInternalEnergyDesign = Explosive.CalculateBulkInternalEnergy(_SampleVelocity)
        MaximumDiameterVOD = Math.Max(Explosive.GetVOD(IdealDiameter), 0)
        ' The two maximum-velocity figures are copied from the explosive rather than derived here
        ' from MaximumDiameterVOD.
        DetonationPressureMaxVelocity = Explosive.IdealDiameterDetonationPressure
        BulkInternalEnergyMaxVelocity = Explosive.BulkInternalEnergyAtIdealVelocity
        ' This notification is raised on every completed pass, even when the design diameter did
        ' not change.
        OnPropertyChanged(PI_DESIGN_CHARGE_DIAMETER)

    End Sub

#End Region

#Region "Methods"

    Protected Overrides Sub OnExplosivePropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' Base handling runs before the property name is examined.
        MyBase.OnExplosivePropertyChanged(sender, e)

        Select Case e.PropertyName
            Case NameOf(Explosive.MaximumVelocity),
                NameOf(Explosive.MaximumVelocityDiameter),
                NameOf(Explosive.IdealVelocity),
                NameOf(Explosive.IdealVelocityDiameter)

        End Select

    End Sub

    ''' <summary>
    ''' Called from the DesignChargeDiameter setter, so a new design diameter immediately refreshes
    ''' all derived figures.
    ''' </summary>
    Private Sub UpdateCalculationsEvent()
        UpdateCalculations()
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Each PI_ constant holds its property's name through NameOf, so the strings passed to
    ''' OnPropertyChanged follow a rename of the property.
    ''' </summary>
    Public Const PI_SAMPLE_VELOCITY As String = NameOf(SampleVelocity)
    Dim _SampleVelocity As Double

    ''' <summary>
    ''' Gets or sets the Sample Velocity
    ''' </summary>
    Public Property SampleVelocity As Double
        Get
            Return _SampleVelocity
        End Get
        Set(value As Double)
            ' A value that EffectivelyEquals the stored one counts as no change, leaving the field
            ' untouched and raising no notification.
            If _SampleVelocity.EffectivelyEquals(value) = False Then
                _SampleVelocity = value
                OnPropertyChanged(PI_SAMPLE_VELOCITY)
            End If
        End Set
    End Property

    Public Const PI_REACTION_RATE_DIAMETER As String = NameOf(ReactionRateDiameter)
    Dim _ReactionRateDiameter As Double

    ''' <summary>
    ''' Gets or sets the Reaction Rate Diameter
    ''' </summary>
    Public Property ReactionRateDiameter As Double
        Get
            Return _ReactionRateDiameter
        End Get
        Set(value As Double)
            If _ReactionRateDiameter.EffectivelyEquals(value) = False Then
                _ReactionRateDiameter = value
                OnPropertyChanged(PI_REACTION_RATE_DIAMETER)
            End If
        End Set
    End Property

    Public Const PI_DESIGN_CHARGE_DIAMETER As String = NameOf(DesignChargeDiameter)
    Dim _DesignChargeDiameter As Double

    ''' <summary>
    ''' Gets or sets the DesignChargeDiameter
    ''' </summary>
    Public Property DesignChargeDiameter As Double
        Get
            Return _DesignChargeDiameter
        End Get
        Set(value As Double)
            ' This guard also ends the one-level re-entry from UpdateCalculations, because the
            ' clamped value compares equal on the nested pass.
            If _DesignChargeDiameter.EffectivelyEquals(value) = False Then
                _DesignChargeDiameter = value

                ' Recalculation runs before the notification below, so listeners reacting to the
                ' new diameter already see updated VOD, pressure and energy values. With the
                ' calculation enabled, listeners also receive a notification for this property
                ' from inside UpdateCalculations.
                Call UpdateCalculationsEvent()
                OnPropertyChanged(PI_DESIGN_CHARGE_DIAMETER)
            End If
        End Set
    End Property

    Public Const PI_BULK_INTERNAL_ENERGY_DESIGN As String = NameOf(BulkInternalEnergyDesign)
    Dim _BulkInternalEnergyDesign As Double

    ''' <summary>
    ''' Gets or sets the Design Bulk Internal Energy
    ''' </summary>
    Public Property BulkInternalEnergyDesign As Double
        Get
            Return _BulkInternalEnergyDesign
        End Get
        Set(value As Double)
            ' This early-exit form behaves the same as the If-block guard used by the velocity and
            ' diameter setters.
            If _BulkInternalEnergyDesign.EffectivelyEquals(value) Then Exit Property

            _BulkInternalEnergyDesign = value
            OnPropertyChanged(PI_BULK_INTERNAL_ENERGY_DESIGN)

        End Set
    End Property

    Public Const PI_DETONATION_PRESSURE_DESIGN As String = NameOf(DetonationPressureDesign)
    Dim _DetonationPressureDesign As Double

    ''' <summary>
    ''' Gets or sets the Design Detonation Pressure
    ''' </summary>
    Public Property DetonationPressureDesign As Double
        Get
            Return _DetonationPressureDesign
        End Get
        Set(value As Double)
            ' Holds the pressure computed from loaded density and the design-diameter VOD; it
            ' changes only through UpdateCalculations or a direct set.
            If _DetonationPressureDesign.EffectivelyEquals(value) Then Exit Property
            _DetonationPressureDesign = value
            OnPropertyChanged(PI_DETONATION_PRESSURE_DESIGN)

        End Set
    End Property

    Public Const PI_REACTION_EXTENT As String = NameOf(ReactionExtent)
    Dim _ReactionExtent As Double

    ''' <summary>
    ''' Gets or sets the ReactionExtent
    ''' </summary>
    Public Property ReactionExtent As Double
        Get
            Return _ReactionExtent
        End Get
        Set(value As Double)
            ' ReactionExtent is computed from the unfloored sample velocity, so it may reflect a
            ' negative VOD.
            If _ReactionExtent.EffectivelyEquals(value) Then Exit Property
            _ReactionExtent = value
            OnPropertyChanged(PI_REACTION_EXTENT)

        End Set
    End Property

    Public Const PI_MIDRANGE_DIAMETER_VOD As String = NameOf(MidRangeDiameterVOD)
    Dim _MidRangeDiameterVOD As Double

    ''' <summary>
    ''' Gets or sets the MidRangeDiameterVOD
    ''' </summary>
    Public Property MidRangeDiameterVOD As Double
        Get
            Return _MidRangeDiameterVOD
        End Get
        Set(value As Double)
            If _MidRangeDiameterVOD.EffectivelyEquals(value) Then Exit Property
            _MidRangeDiameterVOD = value
            OnPropertyChanged(PI_MIDRANGE_DIAMETER_VOD)

        End Set
    End Property

    Public Const PI_MINIMUM_DIAMETER_VOD As String = NameOf(MinimumDiameterVOD)
    Dim _MinimumDiameterVOD As Double

    ''' <summary>
    ''' Gets or sets the MinimumDiameterVOD
    ''' </summary>
    Public Property MinimumDiameterVOD As Double
        Get
            Return _MinimumDiameterVOD
        End Get
        Set(value As Double)
            ' Unchanged values are skipped, so repeated passes at the same critical diameter raise
            ' nothing.
            If _MinimumDiameterVOD.EffectivelyEquals(value) = False Then
                _MinimumDiameterVOD = value
                OnPropertyChanged(PI_MINIMUM_DIAMETER_VOD)
            End If
        End Set
    End Property

    Public Const PI_MAXIMUM_DIAMETER_VOD As String = NameOf(MaximumDiameterVOD)
    Dim _MaximumDiameterVOD As Double

    ''' <summary>
    ''' Gets or sets the MaximumDiameterVOD
    ''' </summary>
    Public Property MaximumDiameterVOD As Double
        Get
            Return _MaximumDiameterVOD
        End Get
        Set(value As Double)
            ' MaximumDiameterVOD is the floored VOD at IdealDiameter and stands apart from the
            ' pressure and energy maximum figures copied from the explosive.
            If _MaximumDiameterVOD.EffectivelyEquals(value) Then Exit Property
            _MaximumDiameterVOD = value
            OnPropertyChanged(PI_MAXIMUM_DIAMETER_VOD)

        End Set
    End Property

    Public Const PI_DETONATION_PRESSURE_MAX_VELOCITY As String = NameOf(DetonationPressureMaxVelocity)
    Dim _DetonationPressureMaxVelocity As Double

    ''' <summary>
    ''' Gets or sets the DetonationPressureMaxVelocity
    ''' </summary>
    Public Property DetonationPressureMaxVelocity As Double
        Get
            Return _DetonationPressureMaxVelocity
        End Get
        Set(value As Double)
            ' Mirrors the explosive's ideal-diameter detonation pressure at the last calculation;
            ' it does not track later changes to the explosive on its own.
            If _DetonationPressureMaxVelocity.EffectivelyEquals(value) Then Exit Property
            _DetonationPressureMaxVelocity = value
            OnPropertyChanged(PI_DETONATION_PRESSURE_MAX_VELOCITY)

        End Set
    End Property


    Public Const PI_BULK_INTERNAL_ENERGY_MAX_VELOCITY As String = NameOf(BulkInternalEnergyMaxVelocity)
    Dim _BulkInternalEnergyMaxVelocity As Double

    ''' <summary>
    ''' Gets or sets the BulkInternalEnergy at Max Velocity 
    ''' </summary>
    Public Property BulkInternalEnergyMaxVelocity As Double
        Get
            Return _BulkInternalEnergyMaxVelocity
        End Get
        Set(value As Double)
            ' Mirrors the explosive's bulk internal energy at ideal velocity as of the last
            ' calculation.
            If _BulkInternalEnergyMaxVelocity.EffectivelyEquals(value) Then Exit Property
            _BulkInternalEnergyMaxVelocity = value
            OnPropertyChanged(PI_BULK_INTERNAL_ENERGY_MAX_VELOCITY)

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Always reports non-empty, even when no explosive has been assigned.
    ''' </summary>
    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            Return False
        End Get
    End Property


End Class
