Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A place in a charge where primers and detonators are put: its distance from the charge's
    ''' toe (relativePosition, m), the primer and detonator products and how many of each, the
    ''' detonator's delay and the time it fires (s).
    ''' </summary>
    <Serializable>
    Public Class PrimingPoint
        Implements INotifyPropertyChanged

        <NonSerialized> Private _propertyChanged As PropertyChangedEventHandler
        Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
                If _propertyChanged IsNot Nothing Then _propertyChanged.Invoke(sender, e)
            End RaiseEvent
        End Event

        Private Sub Changed(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private _relativePosition As Double
        Private _primer As Primer
        Private _detonator As Detonator
        Private _numberOfPrimers As Integer = 1
        Private _numberOfDetonators As Integer = 1
        Private _delay As Double = Double.NaN
        Private _primeTime As Double = Double.NaN

        Public Sub New()
        End Sub

        Public Sub New(relativePosition As Double, charge As Charge, primer As Primer, detonator As Detonator, numberOfPrimers As Integer, numberOfDetonators As Integer)
            _relativePosition = relativePosition
            Me.Charge = charge
            _primer = primer
            _detonator = detonator
            _numberOfPrimers = numberOfPrimers
            _numberOfDetonators = numberOfDetonators
        End Sub

        ''' <summary>The charge the point is in (set when it is added to the charge's priming points).</summary>
        <Browsable(False)>
        Public Property Charge As Charge

        ''' <summary>The distance from the charge's toe, towards its collar (m).</summary>
        Public Property relativePosition As Double
            Get
                Return _relativePosition
            End Get
            Set(value As Double)
                _relativePosition = value
                Changed(NameOf(relativePosition))
            End Set
        End Property

        Public ReadOnly Property distanceToChargeCollar As Double
            Get
                Return If(Charge Is Nothing, _relativePosition, Charge.length - _relativePosition)
            End Get
        End Property

        ''' <summary>The distance from the hole's collar.</summary>
        Public ReadOnly Property distanceToCollar As Double
            Get
                Return If(Charge Is Nothing, _relativePosition, Charge.To - _relativePosition)
            End Get
        End Property

        Public Function CalculateComponentRelativeToHoleCollar() As Double
            Return distanceToCollar
        End Function

        ''' <summary>The point's place in the world, on the charge's path; Nothing outside a charge.</summary>
        Public ReadOnly Property Position As Point3
            Get
                If Charge Is Nothing OrElse Charge.chargePolyline.PointCount = 0 Then Return Nothing
                Return Charge.chargePolyline.getPointAt(distanceToChargeCollar)
            End Get
        End Property

        ''' <summary>The relative position of a point this far from the hole's collar.</summary>
        Public Function GetRelativePositionFromDistanceToHoleCollar(distance As Double) As Double
            Return If(Charge Is Nothing, distance, Charge.To - distance)
        End Function

        ''' <summary>The relative position kept within the charge (0 to its length).</summary>
        Public Function GetRelativePositionOnTheCharge(position As Double) As Double
            If Charge Is Nothing Then Return System.Math.Max(0, position)
            Return System.Math.Max(0, System.Math.Min(Charge.length, position))
        End Function

        Public Property Primer As Primer
            Get
                Return _primer
            End Get
            Set(value As Primer)
                _primer = value
                Changed(NameOf(Primer))
            End Set
        End Property

        Public Property Detonator As Detonator
            Get
                Return _detonator
            End Get
            Set(value As Detonator)
                _detonator = value
                Changed(NameOf(Detonator))
            End Set
        End Property

        Public Property NumberOfPrimers As Integer
            Get
                Return _numberOfPrimers
            End Get
            Set(value As Integer)
                _numberOfPrimers = value
                Changed(NameOf(NumberOfPrimers))
            End Set
        End Property

        Public Property NumberOfDetonators As Integer
            Get
                Return _numberOfDetonators
            End Get
            Set(value As Integer)
                _numberOfDetonators = value
                Changed(NameOf(NumberOfDetonators))
            End Set
        End Property

        ''' <summary>The delay of the detonator (s): its programmed or nominal time; NaN when not set.</summary>
        Public Property Delay As Double
            Get
                Return _delay
            End Get
            Set(value As Double)
                _delay = value
                Changed(NameOf(Delay))
            End Set
        End Property

        ''' <summary>The time the point fires in its blast (s); NaN when not timed.</summary>
        Public Property PrimeTime As Double
            Get
                Return _primeTime
            End Get
            Set(value As Double)
                _primeTime = value
                Changed(NameOf(PrimeTime))
            End Set
        End Property

        ''' <summary>The pyrotechnic delay number of the delay, NaN for an electronic detonator or none.</summary>
        Public Function GetDelayNumber() As Double
            If _detonator Is Nothing OrElse Not _detonator.IsPyrotechnic Then Return Double.NaN
            Return _detonator.GetDelayNumberFromDelayTime(_delay)
        End Function

        ''' <summary>"hole-charge-point" (counted from 1); with the products' IDs when asked.</summary>
        Public Function GetId(withPrimer As Boolean, withDetonator As Boolean) As String
            Dim id = String.Format("{0}-{1}", If(Charge Is Nothing, String.Empty, Charge.GetId(False)), If(Charge Is Nothing, 0, Charge.primingPoints.IndexOf(Me)) + 1)
            If withPrimer AndAlso _primer IsNot Nothing Then id &= " " & _primer.ID
            If withDetonator AndAlso _detonator IsNot Nothing Then id &= " " & _detonator.ID
            Return id
        End Function

        ''' <summary>A copy for the given charge (not added to it); the products are shared.</summary>
        Public Function Clone(charge As Charge) As PrimingPoint
            Return New PrimingPoint(_relativePosition, charge, _primer, _detonator, _numberOfPrimers, _numberOfDetonators) With {._delay = _delay, ._primeTime = _primeTime}
        End Function

    End Class

End Namespace
