Imports System.ComponentModel

Namespace Attenuation

    ''' <summary>
    ''' One measurement of the attenuation calculator: a blast hole (diameter in mm, depth and collar
    ''' in metres), its explosive (density in kg/m³, detonation velocity in m/s) and what the sensor
    ''' recorded at its distance (m): a peak particle velocity (mm/s) or a stress (Pa). The charge
    ''' fills the hole below the collar; the scaled distance is the distance over the root of the
    ''' charge weight. The equivalent values turn one reading into the other through the rock's
    ''' impedance (density × P-wave velocity), which the calculator hands in with the entry mode.
    ''' </summary>
    Public Class AttenuationDataPoint
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>An empty row (the grid's new row).</summary>
        Public Sub New()
        End Sub

        Public Sub New(excludeValue As Boolean, holeId As String, holeDiameter As Double, holeDepth As Double, holeCollar As Double,
                       explosiveName As String, explosiveDensity As Double, explosiveDetonationVelocity As Double,
                       sensorPPV As Double, sensorPressure As Double, sensorDistance As Double, scaledDistance As Double, comments As String)
            _excludeValue = excludeValue
            _holeId = holeId
            _holeDiameter = holeDiameter
            _holeDepth = holeDepth
            _holeCollar = holeCollar
            _explosiveName = explosiveName
            _explosiveDensity = explosiveDensity
            _explosiveDetonationVelocity = explosiveDetonationVelocity
            _sensorPPV = sensorPPV
            _sensorPressure = sensorPressure
            _sensorDistance = sensorDistance
            _customSD = scaledDistance
            _comments = comments
        End Sub

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private Sub SetValue(Of T)(ByRef field As T, value As T, name As String)
            If Object.Equals(field, value) Then Return
            field = value
            OnPropertyChanged(name)
        End Sub

        Private _excludeValue As Boolean
        Public Property ExcludeValue As Boolean
            Get
                Return _excludeValue
            End Get
            Set(value As Boolean)
                SetValue(_excludeValue, value, NameOf(ExcludeValue))
            End Set
        End Property

        Private _holeId As String
        Public Property HoleId As String
            Get
                Return _holeId
            End Get
            Set(value As String)
                SetValue(_holeId, value, NameOf(HoleId))
            End Set
        End Property

        Private _holeDiameter As Double = Double.NaN
        Public Property HoleDiameter As Double
            Get
                Return _holeDiameter
            End Get
            Set(value As Double)
                SetValue(_holeDiameter, value, NameOf(HoleDiameter))
            End Set
        End Property

        Private _holeDepth As Double = Double.NaN
        Public Property HoleDepth As Double
            Get
                Return _holeDepth
            End Get
            Set(value As Double)
                SetValue(_holeDepth, value, NameOf(HoleDepth))
            End Set
        End Property

        Private _holeCollar As Double = Double.NaN
        Public Property HoleCollar As Double
            Get
                Return _holeCollar
            End Get
            Set(value As Double)
                SetValue(_holeCollar, value, NameOf(HoleCollar))
            End Set
        End Property

        Private _explosiveName As String
        Public Property ExplosiveName As String
            Get
                Return _explosiveName
            End Get
            Set(value As String)
                SetValue(_explosiveName, value, NameOf(ExplosiveName))
            End Set
        End Property

        Private _explosiveDensity As Double = Double.NaN
        Public Property ExplosiveDensity As Double
            Get
                Return _explosiveDensity
            End Get
            Set(value As Double)
                SetValue(_explosiveDensity, value, NameOf(ExplosiveDensity))
            End Set
        End Property

        Private _explosiveDetonationVelocity As Double = Double.NaN
        Public Property ExplosiveDetonationVelocity As Double
            Get
                Return _explosiveDetonationVelocity
            End Get
            Set(value As Double)
                SetValue(_explosiveDetonationVelocity, value, NameOf(ExplosiveDetonationVelocity))
            End Set
        End Property

        Private _sensorPPV As Double = Double.NaN
        Public Property SensorPPV As Double
            Get
                Return _sensorPPV
            End Get
            Set(value As Double)
                SetValue(_sensorPPV, value, NameOf(SensorPPV))
            End Set
        End Property

        Private _sensorPressure As Double = Double.NaN
        Public Property SensorPressure As Double
            Get
                Return _sensorPressure
            End Get
            Set(value As Double)
                SetValue(_sensorPressure, value, NameOf(SensorPressure))
            End Set
        End Property

        Private _sensorDistance As Double = Double.NaN
        Public Property SensorDistance As Double
            Get
                Return _sensorDistance
            End Get
            Set(value As Double)
                SetValue(_sensorDistance, value, NameOf(SensorDistance))
            End Set
        End Property

        Private _customSD As Double = Double.NaN
        ''' <summary>The scaled distance entered by hand (simple data entry).</summary>
        Public Property CustomSD As Double
            Get
                Return _customSD
            End Get
            Set(value As Double)
                SetValue(_customSD, value, NameOf(CustomSD))
            End Set
        End Property

        Private _comments As String
        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetValue(_comments, value, NameOf(Comments))
            End Set
        End Property

        ''' <summary>The explosive in the hole below the collar (kg).</summary>
        Public ReadOnly Property ChargeWeight As Double
            Get
                Dim radius As Double = HoleDiameter / 2000.0
                Return ExplosiveDensity * System.Math.PI * radius * radius * (HoleDepth - HoleCollar)
            End Get
        End Property

        Public ReadOnly Property ChargeWeightRooted As Double
            Get
                Return System.Math.Sqrt(ChargeWeight)
            End Get
        End Property

        ''' <summary>The sensor's distance over the root of the charge weight (m/kg^½).</summary>
        Public ReadOnly Property CalculatedSD As Double
            Get
                Return SensorDistance / ChargeWeightRooted
            End Get
        End Property

        ''' <summary>The rock's impedance (density kg/m³ × P-wave velocity m/s) the equivalents use.</summary>
        Public Property RockImpedance As Double = Double.NaN

        ''' <summary>True: the sensor reading is the peak particle velocity; False: the stress.</summary>
        Public Property IsPPVDataEntry As Boolean = True

        ''' <summary>The peak particle velocity (mm/s): the reading, or the stress over the impedance.</summary>
        Public ReadOnly Property EquivalentPPV As Double
            Get
                If IsPPVDataEntry Then Return SensorPPV
                Return SensorPressure / RockImpedance * 1000.0
            End Get
        End Property

        ''' <summary>The stress (Pa): the reading, or the peak particle velocity times the impedance.</summary>
        Public ReadOnly Property EquivalentPressure As Double
            Get
                If Not IsPPVDataEntry Then Return SensorPressure
                Return SensorPPV / 1000.0 * RockImpedance
            End Get
        End Property

    End Class

End Namespace
