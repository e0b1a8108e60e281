' Holds derived figures for a single unit charge (length, internal area, volume, weight, energy,
' impulse and time to free face) so that result boxes can bind to them and show them. Outside code
' cannot assign the values. They change only when UpdateUnitChargeValues copies them from a
' UnitCharge, or from the UnitCharge of a BreakModel2 or AttenuationReflectionModel2. Each private
' setter stores a value only when it differs from the stored one beyond a small tolerance. It then
' raises PropertyChanged first and the property's own Changed event second.
Imports System.ComponentModel
Imports UUBase.Common.Core.Break
Imports UUBase.Extensions

Public Class UnitChargeCalculatedValues
	Implements INotifyPropertyChanged

	''' <summary>
	''' Raised only through OnPropertyChanged, with one of the PI_ constants as the property name.
	''' </summary>
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' Raised with PropertyChanged: the calculator's result boxes follow these (Mono's bindings follow a property's own
	''' Changed event, not PropertyChanged).
	''' </summary>
	Public Event TimeToFreeFaceChanged As EventHandler
	Public Event UnitChargeLengthChanged As EventHandler
	Public Event UnitChargeInternalAreaChanged As EventHandler
	Public Event UnitChargeVolumeChanged As EventHandler
	Public Event UnitChargeWeightChanged As EventHandler
	Public Event UnitChargeEnergyChanged As EventHandler
	Public Event UnitChargeImpluseChanged As EventHandler

	''' <summary>
	''' Public, so outside code can also raise a notification, and the string it passes should match
	''' a property name for bindings to react.
	''' </summary>
	Public Sub OnPropertyChanged(str As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
	End Sub

#Region "Time To Free Face Up"

	''' <summary>
	''' Protected, so a derived class can write it directly without raising either event.
	''' </summary>
	Protected _timeToFreeFace As Double

	Public Property TimeToFreeFace As Double
		Get
			Return _timeToFreeFace
		End Get
		Private Set(value As Double)
			' A new value within 0.00001 of the stored one is dropped, so neither event fires for
			' a change that small.
			If Not value.EffectivelyEquals(_timeToFreeFace, 0.00001) Then
				_timeToFreeFace = value
				OnPropertyChanged(PI_TIME_TO_FREE_FACE)
				RaiseEvent TimeToFreeFaceChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	''' <summary>
	''' Must equal the property's name exactly, because PropertyChanged listeners match on this
	''' string.
	''' </summary>
	Public Const PI_TIME_TO_FREE_FACE As String = "TimeToFreeFace"

#End Region

#Region "Unit Charge Length"

	Protected _unitChargeLength As Double


	Public Property UnitChargeLength As Double
		Get
			Return _unitChargeLength
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeLength, 0.00001) Then
				_unitChargeLength = value
				OnPropertyChanged(PI_UNIT_CHARGE_LENGTH)
				RaiseEvent UnitChargeLengthChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_LENGTH As String = "UnitChargeLength"

#End Region

#Region "Unit Charge Internal Area"

	Protected _unitChargeInternalArea As Double

	Public Property UnitChargeInternalArea As Double
		Get
			Return _unitChargeInternalArea
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeInternalArea, 0.00001) Then
				_unitChargeInternalArea = value
				OnPropertyChanged(PI_UNIT_CHARGE_INTERNAL_AREA)
				RaiseEvent UnitChargeInternalAreaChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_INTERNAL_AREA As String = "UnitChargeInternalArea"

#End Region

#Region "Unit Charge Volume"

	Protected _unitChargeVolume As Double

	Public Property UnitChargeVolume As Double
		Get
			Return _unitChargeVolume
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeVolume, 0.00001) Then
				_unitChargeVolume = value
				OnPropertyChanged(PI_UNIT_CHARGE_VOLUME)
				RaiseEvent UnitChargeVolumeChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_VOLUME As String = "UnitChargeVolume"

#End Region

#Region "Unit Charge Weight"

	Protected _unitChargeWeight As Double

	Public Property UnitChargeWeight As Double
		Get
			Return _unitChargeWeight
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeWeight, 0.00001) Then
				_unitChargeWeight = value
				OnPropertyChanged(PI_UNIT_CHARGE_WEIGHT)
				RaiseEvent UnitChargeWeightChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_WEIGHT As String = "UnitChargeWeight"

#End Region

#Region "Unit Charge Energy"

	Protected _unitChargeEnergy As Double

	Public Property UnitChargeEnergy As Double
		Get
			Return _unitChargeEnergy
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeEnergy, 0.00001) Then
				_unitChargeEnergy = value
				OnPropertyChanged(PI_UNIT_CHARGE_ENERGY)
				RaiseEvent UnitChargeEnergyChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_ENERGY As String = "UnitChargeEnergy"

#End Region

#Region "Unit Charge Impluse"

	Protected _unitChargeImpluse As Double

	''' <summary>
	''' Notifications for this property use PI_UNIT_CHARGE_IMPULSE, whose string matches this
	''' property's spelling and not the constant's name.
	''' </summary>
	Public Property UnitChargeImpluse As Double
		Get
			Return _unitChargeImpluse
		End Get
		Private Set(value As Double)
			If Not value.EffectivelyEquals(_unitChargeImpluse, 0.00001) Then
				_unitChargeImpluse = value
				OnPropertyChanged(PI_UNIT_CHARGE_IMPULSE)
				RaiseEvent UnitChargeImpluseChanged(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	Public Const PI_UNIT_CHARGE_IMPULSE As String = "UnitChargeImpluse"

#End Region

	''' <summary>
	''' If breakModel is Nothing, the ?. operator passes Nothing on, so every value becomes NaN.
	''' </summary>
	Public Sub UpdateUnitChargeValues(breakModel As BreakModel2)
		UpdateUnitChargeValues(breakModel?.UnitCharge)
	End Sub

	''' <summary>
	''' Works the same way as the BreakModel2 overload, so a Nothing model also clears every value
	''' to NaN.
	''' </summary>
	Public Sub UpdateUnitChargeValues(reflectionModel As AttenuationReflectionModel2)
		UpdateUnitChargeValues(reflectionModel?.UnitCharge)
	End Sub

	''' <summary>
	''' Properties are assigned one by one and each raises its events right away, so a handler for
	''' an early property still sees the old values of the later ones.
	''' </summary>
	Public Sub UpdateUnitChargeValues(unitCharge As UnitCharge)
		If (True) Then
			' A missing unit charge gives NaN instead of zero, so a shown result can be told apart
			' from a real zero.
			UnitChargeLength = If(unitCharge Is Nothing, Double.NaN, unitCharge.Length)
			UnitChargeInternalArea = If(unitCharge Is Nothing, Double.NaN, unitCharge.SurfaceArea)
			UnitChargeVolume = If(unitCharge Is Nothing, Double.NaN, unitCharge.Volume)
			UnitChargeWeight = If(unitCharge Is Nothing, Double.NaN, unitCharge.Weight)
			UnitChargeEnergy = If(unitCharge Is Nothing, Double.NaN, unitCharge.Energy)
			' Only this value is scaled, by 1000, so a TimeToFreeFace of 0.0025 is stored as 2.5.
			TimeToFreeFace = If(unitCharge Is Nothing, Double.NaN, unitCharge.TimeToFreeFace * 1000)
			UnitChargeImpluse = If(unitCharge Is Nothing, Double.NaN, unitCharge.ImpulseForce)
		End If
	End Sub
End Class
