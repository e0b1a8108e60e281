' Holds a read-only copy of one rock's properties for display and binding. Update is the only way
' values change: it copies each value from a Rock, or NaN and an empty name when there is none,
' through private setters. Each setter stores a value only when it differs from the current one,
' then raises PropertyChanged and, for the numeric values, that value's own Changed event. Callers
' call Update whenever the chosen rock changes, and listeners read the properties from their
' handlers.
Imports UUBase.Common.Core
Imports UUBase.Extensions

Public Class RockReadonlyController
    Implements ComponentModel.INotifyPropertyChanged

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised with PropertyChanged: the unit charge calculator's boxes follow these (Mono's bindings follow a property's
    ''' own Changed event, not PropertyChanged).
    ''' </summary>
    Public Event PWaveVelocityChanged As EventHandler
    Public Event SWaveVelocityChanged As EventHandler
    Public Event CrackVelocityChanged As EventHandler
    Public Event DensityChanged As EventHandler
    Public Event DynamicTensileStrengthChanged As EventHandler
    Public Event DynamicCompressiveStrengthChanged As EventHandler
    Public Event StaticTensileStrengthChanged As EventHandler
    Public Event StaticCompressiveStrengthChanged As EventHandler

    ''' <summary>
    ''' Public, so outside code may also raise PropertyChanged with any name; the PI_ constants
    ''' below give the names this class itself raises.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#Region "[Property] Name"
    ''' <summary>
    ''' NameOf keeps this string in step with the property name if the property is renamed, so
    ''' listeners comparing against PI_NAME keep matching.
    ''' </summary>
    Public Const PI_NAME As String = NameOf(Name)


    ''' <summary>
    ''' Starts as Nothing. The first Update(Nothing) therefore still raises, because
    ''' String.Equals(Nothing, "") is False.
    ''' </summary>
    Private _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Private Set(value As String)
            ' The comparison is ordinal and case-sensitive, so "Granite" replacing "granite"
            ' counts as a change and raises PropertyChanged.
            If Not String.Equals(_Name, value) Then
                _Name = value
                OnPropertyChanged(PI_NAME)
            End If
        End Set
    End Property
#End Region

#Region "[Property] PWaveVelocity"
    Public Const PI_PWAVE As String = NameOf(PWaveVelocity)


    ''' <summary>
    ''' Starts at 0.0, not NaN, so before the first Update the getter returns 0.
    ''' </summary>
    Private _PWaveVelocity As Double
    Public Property PWaveVelocity As Double
        Get
            Return _PWaveVelocity
        End Get
        Private Set(value As Double)
            ' Writing a value that EffectivelyEquals reports as matching the stored one, with
            ' 0.00001 as its third argument, leaves the field as it is and raises nothing. A
            ' change raises PropertyChanged before PWaveVelocityChanged, and both fire after the
            ' field is stored, so handlers of either read the new value.
            If Not value.EffectivelyEquals(_PWaveVelocity, 0.00001) Then
                _PWaveVelocity = value
                OnPropertyChanged(PI_PWAVE)
                RaiseEvent PWaveVelocityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] SWaveVelocity"
    Public Const PI_SWAVE As String = NameOf(SWaveVelocity)


    Private _SWaveVelocity As Double
    Public Property SWaveVelocity As Double
        Get
            Return _SWaveVelocity
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(_SWaveVelocity, 0.00001) Then
                _SWaveVelocity = value
                OnPropertyChanged(PI_SWAVE)
                RaiseEvent SWaveVelocityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] CrackVelocity"
    Public Const PI_CRACK_VELOCITY As String = NameOf(CrackVelocity)


    Private _CrackVelocity As Double
    Public Property CrackVelocity As Double
        Get
            Return _CrackVelocity
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(_CrackVelocity, 0.00001) Then
                _CrackVelocity = value
                OnPropertyChanged(PI_CRACK_VELOCITY)
                RaiseEvent CrackVelocityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] Density"
    Public Const PI_DENSITY As String = NameOf(Density)


    Private _Density As Double
    Public Property Density As Double
        Get
            Return _Density
        End Get
        Private Set(value As Double)
            ' Same pattern as the other numeric setters: the event pair fires only on a change,
            ' and after the field is written.
            If Not value.EffectivelyEquals(_Density, 0.00001) Then
                _Density = value
                OnPropertyChanged(PI_DENSITY)
                RaiseEvent DensityChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] DynamicTensileStrength"
    Public Const PI_DYNAMIC_TENSILE_STRENGTH As String = NameOf(DynamicTensileStrength)


    Private _DynamicTensileStrength As Double
    Public Property DynamicTensileStrength As Double
        Get
            Return _DynamicTensileStrength
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(_DynamicTensileStrength, 0.00001) Then
                _DynamicTensileStrength = value
                OnPropertyChanged(PI_DYNAMIC_TENSILE_STRENGTH)
                RaiseEvent DynamicTensileStrengthChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] DynamicCompressiveStrength"
    Public Const PI_DYNAMIC_COMPRESSIVE_STRENGTH As String = NameOf(DynamicCompressiveStrength)


    Private _DynamicCompressiveStrength As Double
    Public Property DynamicCompressiveStrength As Double
        Get
            Return _DynamicCompressiveStrength
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(_DynamicCompressiveStrength, 0.00001) Then
                _DynamicCompressiveStrength = value
                OnPropertyChanged(PI_DYNAMIC_COMPRESSIVE_STRENGTH)
                RaiseEvent DynamicCompressiveStrengthChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] StaticCompressiveStrength"
    Public Const PI_STATIC_COMPRESSIVE_STRENGTH As String = NameOf(StaticCompressiveStrength)


    Private _StaticCompressiveStrength As Double
    Public Property StaticCompressiveStrength As Double
        Get
            Return _StaticCompressiveStrength
        End Get
        Private Set(value As Double)
            ' Although declared after the dynamic values, this value is written before them in
            ' Update, so its events fire earlier in each update.
            If Not value.EffectivelyEquals(_StaticCompressiveStrength, 0.00001) Then
                _StaticCompressiveStrength = value
                OnPropertyChanged(PI_STATIC_COMPRESSIVE_STRENGTH)
                RaiseEvent StaticCompressiveStrengthChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "[Property] StaticTensileStrength"
    Public Const PI_STATIC_TENSILE_STRENGTH As String = NameOf(StaticTensileStrength)


    Private _StaticTensileStrength As Double
    Public Property StaticTensileStrength As Double
        Get
            Return _StaticTensileStrength
        End Get
        Private Set(value As Double)
            If Not value.EffectivelyEquals(_StaticTensileStrength, 0.00001) Then
                _StaticTensileStrength = value
                OnPropertyChanged(PI_STATIC_TENSILE_STRENGTH)
                RaiseEvent StaticTensileStrengthChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' For each value, a rock of Nothing maps to NaN (the name to String.Empty), so the display
    ''' shows "no rock" rather than keeping the old rock's numbers. Each line raises its own events
    ''' as it runs, so a handler for an early property may still see later properties holding the
    ''' previous rock's values. Name is written last; a listener waiting for Name sees every numeric
    ''' value already updated.
    ''' </summary>
    Public Sub Update(rock As Rock)
        PWaveVelocity = If(rock Is Nothing, Double.NaN, rock.PWaveVelocity)
        SWaveVelocity = If(rock Is Nothing, Double.NaN, rock.SWaveVelocity)
        CrackVelocity = If(rock Is Nothing, Double.NaN, rock.CrackVelocity)
        Density = If(rock Is Nothing, Double.NaN, rock.Density)
        StaticTensileStrength = If(rock Is Nothing, Double.NaN, rock.StaticTensileStrength)
        StaticCompressiveStrength = If(rock Is Nothing, Double.NaN, rock.StaticCompressiveStrength)
        DynamicTensileStrength = If(rock Is Nothing, Double.NaN, rock.DynamicTensileStrength)
        DynamicCompressiveStrength = If(rock Is Nothing, Double.NaN, rock.DynamicCompressiveStrength)
        ' Name gets String.Empty instead of Nothing, so after any Update the name is never Nothing
        ' unless rock.Name itself is.
        Name = If(rock Is Nothing, String.Empty, rock.Name)

    End Sub

End Class
