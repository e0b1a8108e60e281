' Holds a read-only snapshot of an explosive's properties for display, refreshed only through the
' two Update overloads. Each property setter stores a value only when it differs from the current
' one by EffectivelyEquals. On a change it raises PropertyChanged, and for most properties also a
' dedicated Changed event. Update(LoadedExplosive) first runs Update(Explosive) on the source
' explosive, then fills in the loaded-charge values. Assignment order matters because some values
' are derived from others already stored on this instance. A missing explosive turns every numeric
' property to NaN and Name to String.Empty.
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Extensions

Public Class ExplosiveReadonlyController
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Every setter raises this through OnPropertyChanged, passing a literal that matches the
    ''' property's PI_ constant.
    ''' </summary>
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised with PropertyChanged: the unit charge calculator's boxes follow these (Mono's bindings follow a property's
    ''' own Changed event, not PropertyChanged).
    ''' </summary>
    Public Event ChargeDiameterChanged As EventHandler
    Public Event ChargeDensityChanged As EventHandler
    Public Event IdealDetonationVelocityChanged As EventHandler
    Public Event BulkInternalEnergyChanged As EventHandler
    Public Event VODatChargeDiameterChanged As EventHandler
    Public Event ThermochemicalPressureChanged As EventHandler
    Public Event DetonationPressureChanged As EventHandler

    ''' <summary>
    ''' This is public and passes the name on unchecked, so outside code can raise a notification
    ''' for any name without changing a value.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    Private m_Name As String
    ''' <summary>
    ''' The PI_ constants hold the exact strings the setters pass; renaming a property means
    ''' changing both its constant and its literal in the setter.
    ''' </summary>
    Public Const PI_EXPLOSIVE_NAME As String = "Name"
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Private Set(value As String)
            ' The shared String.Equals accepts Nothing on either side, so the first null Update
            ' still moves Name from Nothing to String.Empty and raises the notification.
            If Not String.Equals(m_Name, value) Then
                Me.m_Name = value
                OnPropertyChanged("Name")
            End If
        End Set
    End Property


    Public Const PI_CHARGE_DIAMETER As String = "ChargeDiameter"
    Private m_ChargeDiameter As Double
    Public Property ChargeDiameter As Double
        Get
            Return m_ChargeDiameter
        End Get
        Private Set(value As Double)
            ' Because of this guard, repeating an Update with the same values raises no events.
            If Not value.EffectivelyEquals(m_ChargeDiameter) Then
                Me.m_ChargeDiameter = value
                OnPropertyChanged("ChargeDiameter")
                RaiseEvent ChargeDiameterChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property


    Public Const PI_CHARGE_DENSITY As String = "ChargeDensity"
    Private m_ChargeDensity As Double
    Public Property ChargeDensity As Double
        Get
            Return m_ChargeDensity
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_ChargeDensity) Then
                Me.m_ChargeDensity = value
                OnPropertyChanged("ChargeDensity")
                RaiseEvent ChargeDensityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Const PI_THERMOCHEMICAL_ENERGY As String = "ThermoChemicalEnergy"
    Private m_ThermoChemicalEnergy As Double
    Public Property ThermoChemicalEnergy As Double
        Get
            Return m_ThermoChemicalEnergy
        End Get
        Private Set(value As Double)
            ' This property, ReactionRateDiameter, VODAtReactionRateDiameter and Name raise only
            ' PropertyChanged and have no dedicated Changed event.
            If Not value.EffectivelyEquals(m_ThermoChemicalEnergy) Then
                Me.m_ThermoChemicalEnergy = value
                OnPropertyChanged("ThermoChemicalEnergy")
            End If
        End Set
    End Property

    Public Const PI_IDEAL_DETONATION_VELOCITY As String = "IdealDetonationVelocity"
    Private m_IdealDetonationVelocity As Double
    Public Property IdealDetonationVelocity As Double
        Get
            Return m_IdealDetonationVelocity
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_IdealDetonationVelocity) Then
                Me.m_IdealDetonationVelocity = value
                OnPropertyChanged("IdealDetonationVelocity")
                RaiseEvent IdealDetonationVelocityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Const PI_BULK_INTERNAL_ENERGY As String = "BulkInternalEnergy"
    Private m_BulkInternalEnergy As Double
    Public Property BulkInternalEnergy As Double
        Get
            Return m_BulkInternalEnergy
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_BulkInternalEnergy) Then
                Me.m_BulkInternalEnergy = value
                OnPropertyChanged("BulkInternalEnergy")
                RaiseEvent BulkInternalEnergyChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property


    Public Const PI_VOD_AT_CHARGE_DIAMETER As String = "VODatChargeDiameter"
    Private m_VODatChargeDiameter As Double
    Public Property VODatChargeDiameter As Double
        Get
            Return m_VODatChargeDiameter
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_VODatChargeDiameter) Then
                Me.m_VODatChargeDiameter = value
                OnPropertyChanged("VODatChargeDiameter")
                RaiseEvent VODatChargeDiameterChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Const PI_THERMOCHEMICAL_PRESSURE As String = "ThermochemicalPressure"
    Private m_ThermochemicalPressure As Double
    Public Property ThermochemicalPressure As Double
        Get
            Return m_ThermochemicalPressure
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_ThermochemicalPressure) Then
                Me.m_ThermochemicalPressure = value
                OnPropertyChanged("ThermochemicalPressure")
                RaiseEvent ThermochemicalPressureChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Const PI_DETONATION_PRESSURE As String = "DetonationPressure"
    Private m_DetonationPressure As Double
    ''' <summary>
    ''' Unlike most properties this setter is public, but the next Update(LoadedExplosive)
    ''' overwrites whatever outside code stored here.
    ''' </summary>
    Public Property DetonationPressure As Double
        Get
            Return m_DetonationPressure
        End Get
        Set(value As Double)
            If Not value.EffectivelyEquals(m_DetonationPressure) Then
                Me.m_DetonationPressure = value
                OnPropertyChanged("DetonationPressure")
                RaiseEvent DetonationPressureChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Const PI_REACTION_RATE_DIAMETER As String = "ReactionRateDiameter"
    Private m_ReactionRateDiameter As Double
    ''' <summary>
    ''' The setter is public, yet each Update(Explosive) replaces this value with the current
    ''' ChargeDiameter, or with NaN when there is no explosive.
    ''' </summary>
    Public Property ReactionRateDiameter As Double
        Get
            Return m_ReactionRateDiameter
        End Get
        Set(value As Double)
            If Not value.EffectivelyEquals(m_ReactionRateDiameter) Then
                Me.m_ReactionRateDiameter = value
                OnPropertyChanged("ReactionRateDiameter")
            End If
        End Set
    End Property

    Public Const PI_VOD_AT_REACTION_RATE_DIAMETER As String = "VODAtReactionRateDiameter"
    Private m_VODAtReactionRateDiameter As Double
    ''' <summary>
    ''' Only Update(Explosive) fills this, from the explosive's GetVOD at ReactionRateDiameter.
    ''' </summary>
    Public Property VODAtReactionRateDiameter As Double
        Get
            Return m_VODAtReactionRateDiameter
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(m_VODAtReactionRateDiameter) Then
                Me.m_VODAtReactionRateDiameter = value
                OnPropertyChanged("VODAtReactionRateDiameter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This overload leaves ChargeDiameter, BulkInternalEnergy, VODatChargeDiameter,
    ''' DetonationPressure and ThermochemicalPressure as they were; only Update(LoadedExplosive)
    ''' sets those.
    ''' </summary>
    Public Sub Update(explosive As Explosive)
        ' This reads ChargeDiameter as it stands on this instance before the call, not any
        ' diameter taken from the explosive.
        Me.ReactionRateDiameter = If(explosive Is Nothing, Double.NaN, Me.ChargeDiameter)
        Me.ChargeDensity = If(explosive Is Nothing, Double.NaN, explosive.LoadedDensity)
        Me.ThermoChemicalEnergy = If(explosive Is Nothing, Double.NaN, explosive.ThermoChemicalEnergy)
        Me.IdealDetonationVelocity = If(explosive Is Nothing, Double.NaN, explosive.IdealVelocity)
        ' ReactionRateDiameter must already be assigned at this point, since GetVOD is given the
        ' value just stored.
        Me.VODAtReactionRateDiameter = If(explosive Is Nothing, Double.NaN, explosive.GetVOD(Me.ReactionRateDiameter))
        Me.Name = If(explosive Is Nothing, String.Empty, explosive.Name)
    End Sub
    Public Sub Update(loaded_explosive As LoadedExplosive)
        ' ChargeDiameter is assigned only at the end of this method, so the nested call works from
        ' the previous diameter. For example, loading at 100 and then at 150 leaves ChargeDiameter
        ' at 150 but ReactionRateDiameter at 100. Because a Double field starts at 0, the very
        ' first load gives a ReactionRateDiameter of 0.
        Me.Update(If(loaded_explosive Is Nothing, Nothing, loaded_explosive.SourceExplosive))
        Me.BulkInternalEnergy = If(loaded_explosive Is Nothing, Double.NaN, loaded_explosive.InternalEnergy)
        ' The result is NaN for a missing loaded explosive or when isNanOrZero holds for
        ' LoadedDiameter. Otherwise GetVOD is called on SourceExplosive, so here SourceExplosive
        ' must be set, whereas the nested Update tolerates Nothing.
        Me.VODatChargeDiameter = If(loaded_explosive Is Nothing OrElse loaded_explosive.LoadedDiameter.isNanOrZero(),
        Double.NaN,
        loaded_explosive.SourceExplosive.GetVOD(loaded_explosive.LoadedDiameter))
        Me.DetonationPressure = If(loaded_explosive Is Nothing, Double.NaN, loaded_explosive.DetonationPressure)
        Me.ThermochemicalPressure = If(loaded_explosive Is Nothing, Double.NaN, loaded_explosive.ThermoChemicalPressure)
        ' Kept last so that the nested Update above saw the prior diameter; moving it earlier
        ' changes what ReactionRateDiameter and VODAtReactionRateDiameter hold.
        Me.ChargeDiameter = If(loaded_explosive Is Nothing, Double.NaN, loaded_explosive.LoadedDiameter)
    End Sub
End Class
