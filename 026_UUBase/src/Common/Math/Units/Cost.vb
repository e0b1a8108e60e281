Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core.Interfaces

Namespace Common.Math.Units

    ''' <summary>The units of costs per quantity: per length, per mass or per piece.</summary>
    Public NotInheritable Class Cost

        Private Sub New()
        End Sub

        Public Enum unit
            per_m = 0
            per_ft = 1
            per_in = 2
            per_kg = 3
            per_lb = 4
            per_t = 5
            per_short_ton = 6
            per_det = 7
        End Enum

        ' Size of the unit each cost is per, in its reference unit (m, kg or piece), and the quantity it measures.
        Private Shared ReadOnly Sizes As Double() = {1, 0.3048, 0.0254, 1, 0.45359237, 1000, 907.18474, 1}
        Private Shared ReadOnly Kinds As Integer() = {0, 0, 0, 1, 1, 1, 1, 2}
        Private Shared ReadOnly UnitNames As String() = {"per m", "per ft", "per in", "per kg", "per lb", "per t", "per US ton", "per detonator"}

        ''' <summary>A cost per fromUnit as a cost per toUnit; both must measure the same quantity.</summary>
        Public Shared Function Convert(value As Double, fromUnit As unit, toUnit As unit) As Double
            If Kinds(fromUnit) <> Kinds(toUnit) Then
                Throw New InvalidOperationException(String.Format("A cost {0} cannot be given {1}.", getName(fromUnit), getName(toUnit)))
            End If
            Return value * Sizes(toUnit) / Sizes(fromUnit)
        End Function

        Public Shared Function getName(u As unit) As String
            Return UnitNames(u)
        End Function

        ''' <summary>The unit a text names, as getName writes it or as the enumeration does ("per kg", "per_kg"), in any case.</summary>
        Public Shared Function ParseString(text As String) As unit
            Dim t = If(text, String.Empty).Trim()
            For Each u As unit In [Enum].GetValues(GetType(unit))
                If String.Equals(t, getName(u), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t, u.ToString(), StringComparison.OrdinalIgnoreCase) Then Return u
            Next
            Throw New FormatException(String.Format("'{0}' names no cost unit.", text))
        End Function

    End Class

End Namespace

Namespace Common.Math

    ''' <summary>
    ''' A cost: an amount per one of the cost units (per kg, per metre, per detonator ...). Its text
    ''' is the amount and the unit's name ("12.5 per kg"), and such a text converts back to a cost.
    ''' </summary>
    Public Class CostUnitValue
        Implements INotifyPropertyChanged, IStreamable

        Private Const StreamVersion As Integer = 1

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _value As Double
        Private _unit As Units.Cost.unit

        Public Sub New()
        End Sub

        Public Sub New(value As Double, unit As Units.Cost.unit)
            _value = value
            _unit = unit
        End Sub

        ''' <summary>A cost read from a stream written by Write.</summary>
        Public Sub New(inputStream As Stream)
            Read(inputStream)
        End Sub

        Public Property Value As Double
            Get
                Return _value
            End Get
            Set(value As Double)
                If value.Equals(_value) Then Return
                _value = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Me.Value)))
            End Set
        End Property

        Public Property Unit As Units.Cost.unit
            Get
                Return _unit
            End Get
            Set(value As Units.Cost.unit)
                If value = _unit Then Return
                _unit = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Unit)))
            End Set
        End Property

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
            ' Not disposed: that would close the caller's stream.
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            writer.Write(_value)
            writer.Write(CInt(_unit))
            writer.Flush()
        End Sub

        Public Sub Read(inputStream As Stream) Implements IStreamable.Read
            Dim reader As New BinaryReader(inputStream)
            VersionHelpers.CheckVersion(StreamVersion, reader.ReadInt32(), NameOf(CostUnitValue))
            _value = reader.ReadDouble()
            _unit = CType(reader.ReadInt32(), Units.Cost.unit)
        End Sub

        Public Overrides Function ToString() As String
            Return _value.ToString(CultureInfo.CurrentCulture) & " " & Units.Cost.getName(_unit)
        End Function

        ''' <summary>The cost a text written as ToString writes it stands for.</summary>
        Public Shared Narrowing Operator CType(text As String) As CostUnitValue
            Dim t = If(text, String.Empty).Trim()
            Dim split = t.IndexOf(" "c)
            Dim value As Double
            If split > 0 AndAlso Double.TryParse(t.Substring(0, split), NumberStyles.Float, CultureInfo.CurrentCulture, value) Then
                Try
                    Return New CostUnitValue(value, Units.Cost.ParseString(t.Substring(split + 1)))
                Catch ex As FormatException
                End Try
            End If
            Throw New InvalidCastException(String.Format("'{0}' is no cost.", text))
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, CostUnitValue)
            Return other IsNot Nothing AndAlso _value.Equals(other._value) AndAlso _unit = other._unit
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _value.GetHashCode() Xor _unit.GetHashCode()
        End Function

    End Class

End Namespace

Namespace Common.Math.Units

    ''' <summary>Converts a quantity given per length (a time per metre, say), from per base unit to per target unit.</summary>
    <Serializable>
    Public Class FixedUnitPerLengthConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(String.Empty, Length.Unit.Meter, Length.Unit.Foot)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            Me.New(String.Empty, CType(baseIndex, Length.Unit), CType(targetIndex, Length.Unit))
        End Sub

        ''' <param name="name">The name of what is counted per length, as it is written before "/m".</param>
        Public Sub New(name As String, baseUnit As Length.Unit, targetUnit As Length.Unit)
            MyBase.New(PerTable(name, Length.Table), baseUnit, targetUnit)
        End Sub

        Friend Shared Function PerTable(name As String, table As UnitDefinition()) As UnitDefinition()
            Return table.Select(Function(u) New UnitDefinition(name & "/" & u.Name, 1 / u.Factor)).ToArray()
        End Function

    End Class

    ''' <summary>Converts a quantity given per mass (a cost per tonne, say), from per base unit to per target unit.</summary>
    <Serializable>
    Public Class FixedUnitPerWeightUnitConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(String.Empty, Weight.Unit.MetricTons, Weight.Unit.ShortTons)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            Me.New(String.Empty, CType(baseIndex, Weight.Unit), CType(targetIndex, Weight.Unit))
        End Sub

        ''' <param name="name">The name of what is counted per mass, as it is written before "/t".</param>
        Public Sub New(name As String, baseUnit As Weight.Unit, targetUnit As Weight.Unit)
            MyBase.New(FixedUnitPerLengthConverter.PerTable(name, Weight.Table), baseUnit, targetUnit)
        End Sub

    End Class

End Namespace
