Imports System.IO

Namespace Common.Math.Units

    ''' <summary>
    ''' One unit of a quantity: its name, and how a value in it maps to the quantity's reference
    ''' unit (reference = value · Factor + Offset).
    ''' </summary>
    Public Structure UnitDefinition
        Public ReadOnly Name As String
        Public ReadOnly Factor As Double
        Public ReadOnly Offset As Double

        Public Sub New(name As String, factor As Double, Optional offset As Double = 0.0)
            Me.Name = name
            Me.Factor = factor
            Me.Offset = offset
        End Sub

        Friend Shared Function Convert(value As Double, table As UnitDefinition(), fromIndex As Integer, toIndex As Integer) As Double
            If fromIndex = toIndex Then Return value
            Dim f = table(fromIndex)
            Dim t = table(toIndex)
            Return (value * f.Factor + f.Offset - t.Offset) / t.Factor
        End Function
    End Structure

    ''' <summary>
    ''' Converts values of one quantity between the base unit they are kept in (BaseIndex) and the
    ''' unit they are shown in (TargetIndex). The indices point into the quantity's unit table; the
    ''' enumeration of each quantity (Length.Unit, Weight.Unit, ...) numbers the same table.
    ''' </summary>
    <Serializable>
    Public MustInherit Class UnitConverter
        Implements ICloneable

        Private ReadOnly _table As UnitDefinition()
        Private _baseIndex As Integer
        Private _targetIndex As Integer

        ''' <summary>Raised when BaseIndex or TargetIndex changes.</summary>
        Public Event ConversionDispReset As EventHandler

        Protected Sub New(table As UnitDefinition(), baseIndex As Integer, targetIndex As Integer)
            _table = table
            Me.BaseIndex = baseIndex
            Me.TargetIndex = targetIndex
        End Sub

        Protected ReadOnly Property Table As UnitDefinition()
            Get
                Return _table
            End Get
        End Property

        Private Function CheckedIndex(index As Integer) As Integer
            If index < 0 OrElse index >= _table.Length Then
                Throw New ArgumentOutOfRangeException(NameOf(index), index, String.Format("{0} has units 0 to {1}.", Me.GetType().Name, _table.Length - 1))
            End If
            Return index
        End Function

        Public Property BaseIndex As Integer
            Get
                Return _baseIndex
            End Get
            Set(value As Integer)
                If value = _baseIndex AndAlso _table IsNot Nothing Then Return
                _baseIndex = CheckedIndex(value)
                RaiseEvent ConversionDispReset(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TargetIndex As Integer
            Get
                Return _targetIndex
            End Get
            Set(value As Integer)
                _targetIndex = CheckedIndex(value)
                RaiseEvent ConversionDispReset(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The number of units the converter knows.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return _table.Length
            End Get
        End Property

        ''' <summary>The name of the base unit.</summary>
        Public ReadOnly Property BaseUnit As String
            Get
                Return getName(_baseIndex)
            End Get
        End Property

        ''' <summary>The name of the target unit.</summary>
        Public ReadOnly Property TargetUnit As String
            Get
                Return getName(_targetIndex)
            End Get
        End Property

        Public Overridable Function getName(index As Integer) As String
            Return _table(CheckedIndex(index)).Name
        End Function

        ''' <summary>The names of all units, by index.</summary>
        Public ReadOnly Property Names As String()
            Get
                Return Enumerable.Range(0, _table.Length).Select(Function(i) getName(i)).ToArray()
            End Get
        End Property

        ''' <summary>A value in the base unit, in the target unit.</summary>
        Public Function ConvertFromBase(value As Double) As Double
            Return UnitDefinition.Convert(value, _table, _baseIndex, _targetIndex)
        End Function

        ''' <summary>A value in the target unit, in the base unit.</summary>
        Public Function ConvertToBase(value As Double) As Double
            Return UnitDefinition.Convert(value, _table, _targetIndex, _baseIndex)
        End Function

        ''' <summary>A value in the unit fromIndex, in the unit toIndex.</summary>
        Public Function Convert(value As Double, fromIndex As Integer, toIndex As Integer) As Double
            Return UnitDefinition.Convert(value, _table, CheckedIndex(fromIndex), CheckedIndex(toIndex))
        End Function

        ''' <summary>A converter of the same units and indices, without the handlers of this one.</summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Dim c = CType(MemberwiseClone(), UnitConverter)
            c.ConversionDispResetEvent = Nothing
            Return c
        End Function

        ''' <summary>Writes the converter's type and its two indices.</summary>
        Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim bw As New BinaryWriter(outputStream)
            bw.Write(Me.GetType().FullName)
            bw.Write(_baseIndex)
            bw.Write(_targetIndex)
            bw.Flush()
        End Sub

        ''' <summary>Reads a converter written by WriteToStream.</summary>
        Public Shared Function ReadUnitConverterFromStream(inputStream As Stream) As UnitConverter
            Dim br As New BinaryReader(inputStream)
            Dim typeName = br.ReadString()
            Dim baseIndex = br.ReadInt32()
            Dim targetIndex = br.ReadInt32()
            Dim t = GetType(UnitConverter).Assembly.GetType(typeName, False)
            If t Is Nothing OrElse Not GetType(UnitConverter).IsAssignableFrom(t) Then
                Throw New InvalidDataException("Unknown unit converter: " & typeName)
            End If
            Return CType(Activator.CreateInstance(t, baseIndex, targetIndex), UnitConverter)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0} ({1} -> {2})", Me.GetType().Name, BaseUnit, TargetUnit)
        End Function

    End Class

    ''' <summary>Something that shows values either in base units or in target units.</summary>
    Public Interface IBaseOrTargetUnit
        Property DisplayBaseUnits As Boolean
    End Interface

    ''' <summary>A control that shows one value through a unit converter.</summary>
    Public Interface IUnitDisplay
        Inherits IBaseOrTargetUnit
        Property Units As UnitConverter
        Property Value As Double
        Sub UpdateUnits(isBaseUnit As Boolean)
    End Interface

End Namespace
