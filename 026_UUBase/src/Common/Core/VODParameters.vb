Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Core.Calculations

Namespace Common.Core

    ''' <summary>
    ''' How an explosive's velocity of detonation varies with the charge diameter: either the fitted
    ''' curve (see ExplosiveCalculations.CalculateVODUnclamped) or a straight line from the critical
    ''' point (critical diameter and velocity) to the ideal point (ideal diameter and velocity), the
    ''' ideal velocity holding beyond it. Optional lower and upper limits clip the VOD.
    ''' </summary>
    <Serializable>
    Public Class VODParameters
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' SetValue raises the notifications for CurveType and the limit properties under these
        ''' names, so a listener can compare the property name it receives against these constants
        ''' instead of a literal string.
        ''' </summary>
        Public Const CurveTypePropertyName As String = "CurveType"
        Public Const UseMinPropertyName As String = "UseMin"
        Public Const UseMaxPropertyName As String = "UseMax"
        Public Const UseMidPropertyName As String = "UseMid"
        Public Const VodMinPropertyName As String = "VodMin"
        Public Const VodMaxPropertyName As String = "VodMax"

        ''' <summary>
        ''' GetUnclampedVOD, GetIdealVOD and IsMissingValues test only for CriticalToIdealLine, so
        ''' any other value, including an undefined one read from a stream, is handled as
        ''' FittedCurve.
        ''' </summary>
        Public Enum VODCurveType
            FittedCurve
            CriticalToIdealLine
        End Enum

        ''' <summary>
        ''' The handler list is kept in this NonSerialized field so that serializing the object does
        ''' not pull its listeners along; the custom event below reads and writes it directly.
        ''' </summary>
        <NonSerialized>
        Private _propertyChanged As PropertyChangedEventHandler
        Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                ' Delegate.Combine with Nothing as its first argument returns the new handler, and
                ' Delegate.Remove returns Nothing once the last handler is gone.
                _propertyChanged = CType([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
                ' Without this check, raising the event when nothing is subscribed would throw a
                ' NullReferenceException.
                If _propertyChanged IsNot Nothing Then _propertyChanged.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Object.Equals compares the boxed values, so assigning an equal value raises nothing; for
        ''' doubles, NaN equals NaN here, so setting Density to NaN again stays silent.
        ''' </summary>
        Private Sub SetValue(Of T)(ByRef field As T, value As T, name As String)
            If Object.Equals(field, value) Then Return
            field = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private _name As String = String.Empty
        Private _curveType As VODCurveType = VODCurveType.FittedCurve
        Private _m, _n, _c, _viSlope, _viIntercept, _velocityParameter As Double
        Private _criticalDiameter, _criticalVelocity, _idealDiameter, _idealVelocity As Double
        ''' <summary>
        ''' NaN marks the density as undefined, and DensityDefined then reads False; _useMid starts
        ''' True, so a new object follows the curve between the critical and ideal diameters.
        ''' </summary>
        Private _density As Double = Double.NaN
        Private _useMin, _useMax As Boolean
        Private _useMid As Boolean = True
        Private _vodMin, _vodMax As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The constructor assigns fields directly, apart from those set through SetCurveValues, so
        ''' only the curve values raise notifications; IdealDiameter stays 0, and the limits stay
        ''' off.
        ''' </summary>
        Public Sub New(name As String, m As Double, n As Double, c As Double, viSlope As Double, viIntercept As Double, velocityParameter As Double,
                       criticalDiameter As Double, density As Double)
            ' The terms, critical diameter and density must be in place before GetVOD below,
            ' because it reads all of them.
            SetCurveValues(name, m, n, c, viSlope, viIntercept, velocityParameter)
            _criticalDiameter = criticalDiameter
            _density = density
            ' At exactly the critical diameter the "diameter < critical" test fails, so this is
            ' the fitted curve's value there, capped at the ideal VOD; at this point no limits are
            ' on and UseMid is True.
            _criticalVelocity = GetVOD(criticalDiameter, density)
            ' This is the same line GetIdealVOD uses; for ANFO_LD it gives 3200 * 0.8 + 1900 =
            ' 4460.
            _idealVelocity = viSlope * density + viIntercept
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Nothing is stored as an empty string, so setting Name to Nothing leaves Name and
                ' ToString at an empty string.
                SetValue(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        Public Property CurveType As VODCurveType
            Get
                Return _curveType
            End Get
            Set(value As VODCurveType)
                SetValue(_curveType, value, CurveTypePropertyName)
            End Set
        End Property

        Public Property m_Term As Double
            Get
                Return _m
            End Get
            Set(value As Double)
                SetValue(_m, value, NameOf(m_Term))
            End Set
        End Property

        Public Property n_Term As Double
            Get
                Return _n
            End Get
            Set(value As Double)
                SetValue(_n, value, NameOf(n_Term))
            End Set
        End Property

        Public Property c_Term As Double
            Get
                Return _c
            End Get
            Set(value As Double)
                SetValue(_c, value, NameOf(c_Term))
            End Set
        End Property

        Public Property Vi_Slope As Double
            Get
                Return _viSlope
            End Get
            Set(value As Double)
                SetValue(_viSlope, value, NameOf(Vi_Slope))
            End Set
        End Property

        Public Property Vi_Intercept As Double
            Get
                Return _viIntercept
            End Get
            Set(value As Double)
                SetValue(_viIntercept, value, NameOf(Vi_Intercept))
            End Set
        End Property

        ''' <summary>The VOD at the critical diameter as a share of the ideal VOD.</summary>
        Public Property VelocityParameter As Double
            Get
                Return _velocityParameter
            End Get
            Set(value As Double)
                SetValue(_velocityParameter, value, NameOf(VelocityParameter))
            End Set
        End Property

        Public Property CriticalDiameter As Double
            Get
                Return _criticalDiameter
            End Get
            Set(value As Double)
                SetValue(_criticalDiameter, value, NameOf(CriticalDiameter))
            End Set
        End Property

        Public Property CriticalVelocity As Double
            Get
                Return _criticalVelocity
            End Get
            Set(value As Double)
                SetValue(_criticalVelocity, value, NameOf(CriticalVelocity))
            End Set
        End Property

        ''' <summary>
        ''' Only the CriticalToIdealLine curve reads this value; when it is left at 0, or at any
        ''' value not above the critical diameter, that curve becomes a step at the critical
        ''' diameter.
        ''' </summary>
        Public Property IdealDiameter As Double
            Get
                Return _idealDiameter
            End Get
            Set(value As Double)
                SetValue(_idealDiameter, value, NameOf(IdealDiameter))
            End Set
        End Property

        ''' <summary>
        ''' The line curve returns this value as its ideal VOD at every density; the fitted curve
        ''' ignores it and uses Vi_Slope and Vi_Intercept instead.
        ''' </summary>
        Public Property IdealVelocity As Double
            Get
                Return _idealVelocity
            End Get
            Set(value As Double)
                SetValue(_idealVelocity, value, NameOf(IdealVelocity))
            End Set
        End Property

        ''' <summary>The density (g/cc) the curve was defined at; NaN when the curve takes the explosive's.</summary>
        Public Property Density As Double
            Get
                Return _density
            End Get
            Set(value As Double)
                SetValue(_density, value, NameOf(Density))
            End Set
        End Property

        ''' <summary>
        ''' Because NaN &gt; 0 is False, the NaN default and any value of zero or below all count as
        ''' undefined.
        ''' </summary>
        Public ReadOnly Property DensityDefined As Boolean
            Get
                Return _density > 0
            End Get
        End Property

        Public Property UseMin As Boolean
            Get
                Return _useMin
            End Get
            Set(value As Boolean)
                SetValue(_useMin, value, UseMinPropertyName)
            End Set
        End Property

        Public Property UseMax As Boolean
            Get
                Return _useMax
            End Get
            Set(value As Boolean)
                SetValue(_useMax, value, UseMaxPropertyName)
            End Set
        End Property

        ''' <summary>True: the VOD follows the curve between the critical and ideal diameters; False: the
        ''' charge runs at the ideal VOD from the critical diameter on.</summary>
        Public Property UseMid As Boolean
            Get
                Return _useMid
            End Get
            Set(value As Boolean)
                SetValue(_useMid, value, UseMidPropertyName)
            End Set
        End Property

        ''' <summary>
        ''' VodMin applies only while UseMin is True, and VodMax only while UseMax is True. GetVOD
        ''' applies the maximum after the minimum, so with VodMin 3000 and VodMax 2500 the result is
        ''' 2500.
        ''' </summary>
        Public Property VodMin As Double
            Get
                Return _vodMin
            End Get
            Set(value As Double)
                SetValue(_vodMin, value, VodMinPropertyName)
            End Set
        End Property

        Public Property VodMax As Double
            Get
                Return _vodMax
            End Get
            Set(value As Double)
                SetValue(_vodMax, value, VodMaxPropertyName)
            End Set
        End Property

        ''' <summary>True when the curve cannot give a VOD: no ideal velocity, or no terms for a fitted curve.</summary>
        Public ReadOnly Property IsMissingValues As Boolean
            Get
                ' Writing "Not (x > 0)" also treats NaN as missing.
                If _curveType = VODCurveType.CriticalToIdealLine Then Return Not (_idealVelocity > 0)
                ' The fitted curve lacks values when the ideal line is flat with no positive
                ' intercept, or when m is not positive: slope 0 with intercept 2000 and m 2 is
                ' complete, while slope 0 with intercept 0 is missing.
                Return Not (_viSlope <> 0 OrElse _viIntercept > 0) OrElse Not (_m > 0)
            End Get
        End Property

        ''' <summary>The ideal VOD at a density (the curve's own density when density is not positive).</summary>
        Public Function GetIdealVOD(density As Double) As Double
            ' For the line curve the density argument has no effect.
            If _curveType = VODCurveType.CriticalToIdealLine Then Return _idealVelocity
            ' For Heavy ANFO, called with density 0, the curve's own 1.2 is used: 2500 * 1.2 +
            ' 2400 = 5400.
            Return _viSlope * EffectiveDensity(density) + _viIntercept
        End Function

        Private Function EffectiveDensity(density As Double) As Double
            ' The order is the argument if it is positive, then the curve's own density if it is
            ' defined, otherwise 0; with 0, the ideal VOD falls back to the intercept alone.
            Return If(density > 0, density, If(DensityDefined, _density, 0.0))
        End Function

        ''' <summary>The curve's VOD at a diameter with no limit applied.</summary>
        Public Function GetUnclampedVOD(diameter As Double, density As Double) As Double
            If _curveType = VODCurveType.CriticalToIdealLine Then
                ' When the line has no width, a step replaces the interpolation, which avoids
                ' dividing by zero or by a negative width.
                If _idealDiameter <= _criticalDiameter Then Return If(diameter >= _criticalDiameter, _idealVelocity, _criticalVelocity)
                ' Linear interpolation with no clamp. Critical point 25 at 2000 and ideal point
                ' 100 at 4000 give 2000 + 37.5 * 2000 / 75 = 3000 at diameter 62.5, and the line
                ' runs on past the ideal point; GetVOD caps the result.
                Return _criticalVelocity + (diameter - _criticalDiameter) * (_idealVelocity - _criticalVelocity) / (_idealDiameter - _criticalDiameter)
            End If
            ' The fitted branch passes the effective density, so a non-positive argument falls
            ' back to the curve's own density, as in GetIdealVOD.
            Return ExplosiveCalculations.CalculateVODUnclamped(diameter, _criticalDiameter, EffectiveDensity(density), _m, _n, _c, _viSlope, _viIntercept, _velocityParameter)
        End Function

        ''' <summary>
        ''' The VOD of a charge of this diameter: 0 below the critical diameter (the charge fails),
        ''' never above the ideal VOD, and within VodMin and VodMax where they are used.
        ''' </summary>
        Public Function GetVOD(diameter As Double, density As Double) As Double
            ' NaN fails every comparison, so it needs its own test here to be returned as 0.
            If Double.IsNaN(diameter) OrElse diameter < _criticalDiameter Then Return 0.0
            Dim ideal = GetIdealVOD(density)
            ' With UseMid off, every diameter from the critical one upward gets the ideal VOD
            ' directly.
            Dim vod As Double = If(_useMid, GetUnclampedVOD(diameter, density), ideal)
            ' For the line curve this cap produces the plateau beyond the ideal diameter.
            vod = System.Math.Min(vod, ideal)
            If _useMin Then vod = System.Math.Max(vod, _vodMin)
            ' The maximum comes after the minimum, so VodMax wins when the two limits conflict.
            If _useMax Then vod = System.Math.Min(vod, _vodMax)
            ' The last floor keeps a negative curve value or a negative limit from yielding a
            ' negative VOD.
            Return System.Math.Max(vod, 0.0)
        End Function

        ''' <summary>
        ''' Going through the property setters makes each changed value raise its notification. The
        ''' curve type is forced to FittedCurve, while the critical and ideal points, the density
        ''' and the limits are left untouched.
        ''' </summary>
        Public Sub SetCurveValues(name As String, m As Double, n As Double, c As Double, viSlope As Double, viIntercept As Double, velocityParameter As Double)
            Me.Name = name
            m_Term = m
            n_Term = n
            c_Term = c
            Vi_Slope = viSlope
            Vi_Intercept = viIntercept
            Me.VelocityParameter = velocityParameter
            CurveType = VODCurveType.FittedCurve
        End Sub

        Public Sub CopyCurveValues(source As VODParameters)
            If source Is Nothing Then Return
            SetCurveValues(source.Name, source.m_Term, source.n_Term, source.c_Term, source.Vi_Slope, source.Vi_Intercept, source.VelocityParameter)
            ' SetCurveValues has just forced FittedCurve, so the source's curve type is restored
            ' afterwards; the critical and ideal points are not copied.
            CurveType = source.CurveType
        End Sub

        ''' <summary>
        ''' The comparison uses "=", so a NaN term never compares equal. The name, the points, the
        ''' density and the limits play no part.
        ''' </summary>
        Public Function CurveValuesEqual(other As VODParameters) As Boolean
            Return other IsNot Nothing AndAlso other.CurveType = CurveType AndAlso other.m_Term = m_Term AndAlso other.n_Term = n_Term AndAlso
                other.c_Term = c_Term AndAlso other.Vi_Slope = Vi_Slope AndAlso other.Vi_Intercept = Vi_Intercept AndAlso
                other.VelocityParameter = VelocityParameter
        End Function

        Public Function Clone() As VODParameters
            ' MemberwiseClone also copies the handler reference, so it is cleared to stop the copy
            ' from notifying the original's listeners; all the other fields are value types or
            ' strings.
            Dim copy = DirectCast(MemberwiseClone(), VODParameters)
            copy._propertyChanged = Nothing
            Return copy
        End Function

        ''' <summary>
        ''' The order written here must match Read field for field: the name, the curve type as an
        ''' Int32, thirteen doubles, then the three flags.
        ''' </summary>
        Friend Sub Write(writer As BinaryWriter)
            writer.WriteText(_name)
            writer.Write(CInt(_curveType))
            For Each v In {_m, _n, _c, _viSlope, _viIntercept, _velocityParameter, _criticalDiameter, _criticalVelocity, _idealDiameter, _idealVelocity, _density, _vodMin, _vodMax}
                writer.Write(v)
            Next
            writer.Write(_useMin)
            writer.Write(_useMax)
            writer.Write(_useMid)
        End Sub

        ''' <summary>
        ''' Read sets the fields directly, so no notifications are raised, and the Int32 is cast to
        ''' the enum without any check.
        ''' </summary>
        Friend Shared Function Read(reader As BinaryReader) As VODParameters
            Dim p As New VODParameters()
            p._name = reader.ReadString()
            p._curveType = CType(reader.ReadInt32(), VODCurveType)
            p._m = reader.ReadDouble() : p._n = reader.ReadDouble() : p._c = reader.ReadDouble()
            p._viSlope = reader.ReadDouble() : p._viIntercept = reader.ReadDouble() : p._velocityParameter = reader.ReadDouble()
            p._criticalDiameter = reader.ReadDouble() : p._criticalVelocity = reader.ReadDouble()
            p._idealDiameter = reader.ReadDouble() : p._idealVelocity = reader.ReadDouble()
            p._density = reader.ReadDouble() : p._vodMin = reader.ReadDouble() : p._vodMax = reader.ReadDouble()
            p._useMin = reader.ReadBoolean() : p._useMax = reader.ReadBoolean() : p._useMid = reader.ReadBoolean()
            Return p
        End Function

        ''' <summary>ANFO, poured (loose density 0.8 g/cc): the starting curve of a fit.</summary>
        Public Shared ReadOnly Property ANFO_LD As VODParameters
            Get
                ' Each access builds a new object, so a caller that changes it does not affect
                ' later calls.
                Return New VODParameters("ANFO (0.80 g/cc)", 2.2, 0.8, 0.05, 3200, 1900, 0.45, 0.025, 0.8)
            End Get
        End Property

        ''' <summary>The curves an explosive may start from.</summary>
        Public Shared Function GetDefaults() As List(Of VODParameters)
            ' Each call builds a new list of new objects, which callers may change freely.
            Return New List(Of VODParameters) From {
                ANFO_LD,
                New VODParameters("Heavy ANFO (1.20 g/cc)", 3.0, 0.8, 0.04, 2500, 2400, 0.5, 0.05, 1.2),
                New VODParameters("Bulk emulsion (1.15 g/cc)", 6.0, 1.0, 0.02, 3000, 2300, 0.6, 0.02, 1.15),
                New VODParameters("Packaged emulsion (1.20 g/cc)", 8.0, 1.0, 0.01, 3000, 2400, 0.7, 0.016, 1.2)}
        End Function

        ''' <summary>The curves a fit to measured VODs may start from: the defaults, named as starting points.</summary>
        Public Shared Function GetFittingDefaults() As List(Of VODParameters)
            ' The list is freshly built on each call, so it is independent of any list GetDefaults
            ' returned earlier.
            Return GetDefaults()
        End Function

        Public Overrides Function ToString() As String
            ' Returns the name, which is what a list control shows for the curve.
            Return _name
        End Function

    End Class

End Namespace
