Imports System.ComponentModel
Imports System.Reflection

Namespace Common.Core

    ''' <summary>
    ''' A rule that primes a charge: for charges of a length between the minimum and maximum, put the
    ''' primer and detonator at a distance (a length, or a share of the charge or hole) from one end
    ''' of the charge or the hole.
    ''' </summary>
    <Serializable>
    Public Class PrimingRule
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The MeasurementType setter raises PropertyChanged with this constant rather than NameOf.
        ''' Its text equals the property's name, so handlers can test against either one.
        ''' </summary>
        Public Const PI_MEASUREMENT_TYPE As String = "MeasurementType"

        ''' <summary>
        ''' Length is 0 and Relative is 1. Categorical is another name for 1, so a Categorical rule
        ''' and a Relative rule cannot be told apart, and they compare equal in both the comparer
        ''' and PrimingRuleList.
        ''' </summary>
        Public Enum MeasurementTypes
            ''' <summary>The distance is a length.</summary>
            Length
            ''' <summary>The distance is a share of the charge's (or hole's) length.</summary>
            Relative
            Categorical = Relative
        End Enum

        ''' <summary>
        ''' The values run from 0 (FromCharge) to 3 (ToHole), and the comparer sorts rules by these
        ''' numbers.
        ''' </summary>
        Public Enum ReferencePoints
            FromCharge
            ToCharge
            FromHole
            ToHole
        End Enum

        ''' <summary>
        ''' The event is raised only by SetValue, and only when the new value differs from the old
        ''' one.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _enabled As Boolean = True
        Private _distance As Double
        Private _minChargeLength As Double
        ''' <summary>
        ''' With a minimum of 0 and a maximum of Double.MaxValue, a new rule covers every charge
        ''' length. It places a point 0 m from the ToCharge reference, measured as a length.
        ''' </summary>
        Private _maxChargeLength As Double = Double.MaxValue
        Private _measurementType As MeasurementTypes = MeasurementTypes.Length
        Private _referencePoint As ReferencePoints = ReferencePoints.ToCharge
        ''' <summary>
        ''' The unit is held as Object, so SetValue and SameRule compare the boxed unit with
        ''' Object.Equals; two boxed enum values of the same type and value are equal.
        ''' </summary>
        Private _unit As Object = UUBase.Common.Math.Units.Length.Unit.Meter
        Private _primer As Primer
        Private _detonator As Detonator

        ''' <summary>
        ''' The Object.Equals test boxes value types. For doubles it uses Double.Equals, which
        ''' treats NaN as equal to NaN, so setting NaN over NaN raises no event. For Primer and
        ''' Detonator, the test is whatever Equals those types use.
        ''' </summary>
        Private Sub SetValue(Of T)(ByRef field As T, value As T, name As String)
            If Object.Equals(field, value) Then Return
            field = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                SetValue(_enabled, value, NameOf(Enabled))
            End Set
        End Property

        Public Property Distance As Double
            Get
                Return _distance
            End Get
            Set(value As Double)
                SetValue(_distance, value, NameOf(Distance))
            End Set
        End Property

        Public Property MinChargeLength As Double
            Get
                Return _minChargeLength
            End Get
            Set(value As Double)
                SetValue(_minChargeLength, value, NameOf(MinChargeLength))
            End Set
        End Property

        Public Property MaxChargeLength As Double
            Get
                Return _maxChargeLength
            End Get
            Set(value As Double)
                SetValue(_maxChargeLength, value, NameOf(MaxChargeLength))
            End Set
        End Property

        Public Property MeasurementType As MeasurementTypes
            Get
                Return _measurementType
            End Get
            Set(value As MeasurementTypes)
                SetValue(_measurementType, value, PI_MEASUREMENT_TYPE)
            End Set
        End Property

        Public Property ReferencePoint As ReferencePoints
            Get
                Return _referencePoint
            End Get
            Set(value As ReferencePoints)
                SetValue(_referencePoint, value, NameOf(ReferencePoint))
            End Set
        End Property

        ''' <summary>The unit the distance is given in: a Length.Unit or a Percent.Unit.</summary>
        Public Property Unit As Object
            Get
                Return _unit
            End Get
            Set(value As Object)
                SetValue(_unit, value, NameOf(Unit))
            End Set
        End Property

        Public Property Primer As Primer
            Get
                Return _primer
            End Get
            Set(value As Primer)
                SetValue(_primer, value, NameOf(Primer))
            End Set
        End Property

        Public Property Detonator As Detonator
            Get
                Return _detonator
            End Get
            Set(value As Detonator)
                SetValue(_detonator, value, NameOf(Detonator))
            End Set
        End Property

        ''' <summary>
        ''' The private fields are copied directly, so the copy raises no PropertyChanged events.
        ''' The Primer and Detonator references are shared with the original, not copied.
        ''' </summary>
        Public Function Clone() As PrimingRule
            Return New PrimingRule() With {._enabled = _enabled, ._distance = _distance, ._minChargeLength = _minChargeLength,
                ._maxChargeLength = _maxChargeLength, ._measurementType = _measurementType, ._referencePoint = _referencePoint,
                ._unit = _unit, ._primer = _primer, ._detonator = _detonator}
        End Function

    End Class

    ''' <summary>Orders priming rules by one of their properties, named as the grid's column.</summary>
    Public Class PrimingRuleComparer
        Implements IComparer(Of PrimingRule)

        Private ReadOnly _ascending As Boolean
        Private ReadOnly _property As PropertyInfo

        ''' <summary>
        ''' Type.GetProperty matches the name exactly, including its case. An unknown name leaves
        ''' _property as Nothing, and then Compare returns 0 for any two non-null rules, so sorting
        ''' keeps no particular order.
        ''' </summary>
        Public Sub New(ascending As Boolean, propertyName As String)
            _ascending = ascending
            _property = GetType(PrimingRule).GetProperty(propertyName)
        End Sub

        ''' <summary>
        ''' A Primer, being a CoreEntity, sorts by its ID string, and an enum value sorts by its
        ''' number; for example, FromHole gives 2. Any other value is compared as it is.
        ''' </summary>
        Private Shared Function Key(value As Object) As Object
            Dim entity = TryCast(value, CoreEntity)
            If entity IsNot Nothing Then Return entity.ID
            If TypeOf value Is [Enum] Then Return Convert.ToInt32(value)
            Return value
        End Function

        Public Function Compare(x As PrimingRule, y As PrimingRule) As Integer Implements IComparer(Of PrimingRule).Compare
            If x Is y Then Return 0
            ' A Nothing rule sorts before any rule when ascending and after every rule when
            ' descending.
            If x Is Nothing Then Return If(_ascending, -1, 1)
            If y Is Nothing Then Return If(_ascending, 1, -1)
            If _property Is Nothing Then Return 0
            Dim a = Key(_property.GetValue(x)), b = Key(_property.GetValue(y))
            Dim result As Integer
            If a Is Nothing OrElse b Is Nothing Then
                ' A rule whose key is Nothing, such as one with no primer, sorts before one with a
                ' key, and two Nothing keys are equal. Descending order then reverses this.
                result = If(a Is Nothing, If(b Is Nothing, 0, -1), 1)
            Else
                ' Comparer.Default needs both keys to be comparable with each other, for example
                ' two Doubles, two Int32 values from enums, or two ID strings.
                result = Comparer.Default.Compare(a, b)
            End If
            Return If(_ascending, result, -result)
        End Function

    End Class

    ''' <summary>
    ''' A set of priming rules as the rules grid saves and compares it: two lists are equal when
    ''' they hold rules of the same values in the same order.
    ''' </summary>
    Public Class PrimingRuleList

        ''' <summary>
        ''' A Nothing argument becomes an empty list. Any other list is kept as the same object, so
        ''' later changes to it by the caller show up in Rules.
        ''' </summary>
        Public Sub New(rules As List(Of PrimingRule))
            Me.Rules = If(rules, New List(Of PrimingRule))
        End Sub

        Public ReadOnly Property Rules As List(Of PrimingRule)

        ''' <summary>A list of copies of the rules.</summary>
        Public Function Clone() As PrimingRuleList
            ' Each rule is copied with PrimingRule.Clone, so changing a copied rule leaves the
            ' original alone, while the primers and detonators stay shared.
            Return New PrimingRuleList(Rules.Select(Function(r) r.Clone()).ToList())
        End Function

        ''' <summary>
        ''' Two Nothing entries are the same and one Nothing entry is not. Otherwise every setting
        ''' is compared; the doubles use Equals, so two NaN distances count as the same.
        ''' </summary>
        Private Shared Function SameRule(a As PrimingRule, b As PrimingRule) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.Enabled = b.Enabled AndAlso a.Distance.Equals(b.Distance) AndAlso a.MinChargeLength.Equals(b.MinChargeLength) AndAlso
                a.MaxChargeLength.Equals(b.MaxChargeLength) AndAlso a.MeasurementType = b.MeasurementType AndAlso
                a.ReferencePoint = b.ReferencePoint AndAlso Object.Equals(a.Unit, b.Unit) AndAlso
                Object.Equals(a.Primer, b.Primer) AndAlso Object.Equals(a.Detonator, b.Detonator)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, PrimingRuleList)
            ' The lists are compared position by position, so [A, B] and [B, A] are unequal even
            ' though they hold the same rules.
            If other Is Nothing OrElse other.Rules.Count <> Rules.Count Then Return False
            Return Enumerable.Range(0, Rules.Count).All(Function(i) SameRule(Rules(i), other.Rules(i)))
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The count is the hash, which agrees with Equals because equal lists always have the
            ' same count. All lists of the same length share one hash.
            Return Rules.Count
        End Function

    End Class

End Namespace
