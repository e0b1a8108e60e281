Imports System.IO

Namespace Common.Core

    ''' <summary>A cast booster (primer) of the database. Lengths in metres, density in g/cc, mass in kg,
    ''' velocity in m/s, pressure in MPa.</summary>
    <Serializable>
    Public Class Primer
        Inherits CoreEntity

        ''' <summary>
        ''' Every string field starts empty, and each string setter turns Nothing into an empty
        ''' string, so WriteFields always has a string to write for each of the six.
        ''' </summary>
        Private _name As String = String.Empty
        Private _comments As String = String.Empty
        Private _manufacturerName As String = String.Empty
        Private _miningMethod As String = String.Empty
        Private _datasource As String = String.Empty
        Private _fumeClass As String = String.Empty
        ''' <summary>
        ''' A new primer is blue until a colour is set or read back from a stream.
        ''' </summary>
        Private _color As Color = Color.Blue
        Private _capwells, _primacordTunnels As Integer
        ''' <summary>
        ''' Density is kept in g/cc, while length and diameter are in metres and unit weight in kg;
        ''' only the five-argument constructor derives it from the other three.
        ''' </summary>
        Private _length, _diameter, _density, _unitWeight As Double
        Private _detonationVelocity, _detonationPressure, _detonatorSensitivity, _primacordSensitivity As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fields are written directly here rather than through the property setters, so building a
        ''' primer this way makes no SetField calls.
        ''' </summary>
        Public Sub New(id As String, name As String, length As Double, diameter As Double, unitWeight As Double)
            Me.ID = id
            _name = name
            _length = length
            _diameter = diameter
            _unitWeight = unitWeight
            ' The volume is that of a cylinder in m³. For example, diameter 0.1 and length 0.2
            ' give π·0.01/4·0.2 ≈ 0.0015708 m³.
            Dim volume = System.Math.PI * diameter * diameter / 4 * length
            ' With the example volume and a unit weight of 2 kg, the density is 2 / 0.0015708 ≈
            ' 1273.2 kg/m³, and dividing by 1000 gives ≈ 1.273 g/cc. A zero or negative volume,
            ' from a zero diameter or a zero or negative length, skips the division and leaves the
            ' density at 0.
            If volume > 0 Then _density = unitWeight / volume / 1000.0
            ' IsDirty is cleared after the direct field writes, so a primer built by this
            ' constructor starts out unchanged.
            IsDirty = False
        End Sub

        ''' <summary>
        ''' The integer ID is the UniqueID the base entity holds; this class never sets it.
        ''' </summary>
        Public ReadOnly Property PrimerID As Integer
            Get
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' SetField gets the property's name, so the change is reported under the same name
                ' the property has.
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetField(_comments, If(value, String.Empty), NameOf(Comments))
            End Set
        End Property

        Public Property ManufacturerName As String
            Get
                Return _manufacturerName
            End Get
            Set(value As String)
                SetField(_manufacturerName, If(value, String.Empty), NameOf(ManufacturerName))
            End Set
        End Property

        Public Property MiningMethod As String
            Get
                Return _miningMethod
            End Get
            Set(value As String)
                SetField(_miningMethod, If(value, String.Empty), NameOf(MiningMethod))
            End Set
        End Property

        Public Property Datasource As String
            Get
                Return _datasource
            End Get
            Set(value As String)
                SetField(_datasource, If(value, String.Empty), NameOf(Datasource))
            End Set
        End Property

        Public Property FumeClass As String
            Get
                Return _fumeClass
            End Get
            Set(value As String)
                SetField(_fumeClass, If(value, String.Empty), NameOf(FumeClass))
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                SetField(_color, value, NameOf(Color))
            End Set
        End Property

        Public Property Capwells As Integer
            Get
                Return _capwells
            End Get
            Set(value As Integer)
                SetField(_capwells, value, NameOf(Capwells))
            End Set
        End Property

        Public Property PrimacordTunnels As Integer
            Get
                Return _primacordTunnels
            End Get
            Set(value As Integer)
                SetField(_primacordTunnels, value, NameOf(PrimacordTunnels))
            End Set
        End Property

        Public Property Length As Double
            Get
                Return _length
            End Get
            Set(value As Double)
                SetField(_length, value, NameOf(Length))
            End Set
        End Property

        Public Property Diameter As Double
            Get
                Return _diameter
            End Get
            Set(value As Double)
                SetField(_diameter, value, NameOf(Diameter))
            End Set
        End Property

        ''' <summary>
        ''' Setting Length, Diameter or UnitWeight never recomputes Density, and setting Density
        ''' never changes them, so the four can disagree after edits.
        ''' </summary>
        Public Property Density As Double
            Get
                Return _density
            End Get
            Set(value As Double)
                SetField(_density, value, NameOf(Density))
            End Set
        End Property

        ''' <summary>The mass of one primer (kg).</summary>
        Public Property UnitWeight As Double
            Get
                Return _unitWeight
            End Get
            Set(value As Double)
                SetField(_unitWeight, value, NameOf(UnitWeight))
            End Set
        End Property

        Public Property DetonationVelocity As Double
            Get
                Return _detonationVelocity
            End Get
            Set(value As Double)
                SetField(_detonationVelocity, value, NameOf(DetonationVelocity))
            End Set
        End Property

        Public Property DetonationPressure As Double
            Get
                Return _detonationPressure
            End Get
            Set(value As Double)
                SetField(_detonationPressure, value, NameOf(DetonationPressure))
            End Set
        End Property

        Public Property DetonatorSensitivity As Double
            Get
                Return _detonatorSensitivity
            End Get
            Set(value As Double)
                SetField(_detonatorSensitivity, value, NameOf(DetonatorSensitivity))
            End Set
        End Property

        Public Property PrimacordSensitivity As Double
            Get
                Return _primacordSensitivity
            End Get
            Set(value As Double)
                SetField(_primacordSensitivity, value, NameOf(PrimacordSensitivity))
            End Set
        End Property

        ''' <summary>
        ''' Shadows only narrows the return type of the base Clone to Primer. The cast succeeds
        ''' because the base clone of a Primer is a Primer.
        ''' </summary>
        Public Shadows Function Clone() As Primer
            Return DirectCast(MyBase.Clone(), Primer)
        End Function

        ''' <summary>
        ''' The write order is six strings, the colour, two Int32 values, then eight doubles.
        ''' ReadFields reads in exactly this order, so a new field has to go in at the same place in
        ''' both methods.
        ''' </summary>
        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            ' ReadFields reads these strings back with BinaryReader.ReadString, so the format
            ' WriteText writes has to be one ReadString can read.
            For Each s In {_name, _comments, _manufacturerName, _miningMethod, _datasource, _fumeClass}
                writer.WriteText(s)
            Next
            writer.WriteColor(_color)
            writer.Write(_capwells)
            writer.Write(_primacordTunnels)
            For Each v In {_length, _diameter, _density, _unitWeight, _detonationVelocity, _detonationPressure, _detonatorSensitivity, _primacordSensitivity}
                writer.Write(v)
            Next
        End Sub

        ''' <summary>
        ''' The version argument is not used, so every stream is read with the one current layout.
        ''' </summary>
        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString() : _comments = reader.ReadString() : _manufacturerName = reader.ReadString()
            _miningMethod = reader.ReadString() : _datasource = reader.ReadString() : _fumeClass = reader.ReadString()
            ' ReadColor has to consume exactly what WriteColor wrote, or every field after the
            ' colour is read from the wrong bytes.
            _color = reader.ReadColor()
            _capwells = reader.ReadInt32() : _primacordTunnels = reader.ReadInt32()
            ' The stored density is taken as it is and not rederived from length, diameter and
            ' unit weight, so a density that was edited by hand survives a save and load.
            _length = reader.ReadDouble() : _diameter = reader.ReadDouble() : _density = reader.ReadDouble() : _unitWeight = reader.ReadDouble()
            _detonationVelocity = reader.ReadDouble() : _detonationPressure = reader.ReadDouble()
            _detonatorSensitivity = reader.ReadDouble() : _primacordSensitivity = reader.ReadDouble()
        End Sub

    End Class

End Namespace
