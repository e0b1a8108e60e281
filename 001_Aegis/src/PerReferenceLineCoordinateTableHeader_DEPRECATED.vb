' Defines a table column that shows one axis of a 3D point, stored as the inherited integer Value.
' Setting ColumnValue updates Value, rebuilds the length unit converter and raises a change
' notification. getValue then picks the matching axis, converts it through the inherited convert
' and formats it with formatColumnValue. The nested CollectionEditor lets a property-grid
' collection editor add columns of this type.
Imports UUBase

Public Class PerReferenceLineCoordinateTableHeader_DEPRECATED
    Inherits TableHeader

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

#Region "   Fields"

    ''' <summary>
    ''' Member values are the integers kept in the inherited Value, so the ColumnValue getter casts
    ''' Value straight back to this enum.
    ''' </summary>
    Public Enum TableField As Integer
        x = 0
        y = 1
        z = 2
    End Enum

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

#End Region

#Region "   Properties"

    Public Property ColumnValue As TableField
        Get
            Return CType(Value, PerReferenceLineCoordinateTableHeader_DEPRECATED.TableField)
        End Get
        Set(newValue As PerReferenceLineCoordinateTableHeader_DEPRECATED.TableField)
            ' Setting the same axis again returns early, so the converter is not rebuilt and no
            ' change notification fires.
            If Value = CInt(newValue) Then Exit Property
            Value = CInt(newValue)
            setupUnitConverter()
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Private Sub setupUnitConverter()
        Select Case Value
            ' All three axes are lengths, so each gets a converter from base length units to
            ' millimetres; any other stored integer leaves no converter.
            Case TableField.x, TableField.y, TableField.z
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Base, UUBase.Common.Math.Units.Length.Unit.Millimeter)
            Case Else
                _unitConverter = Nothing
        End Select
    End Sub

#End Region

#Region "   Header Text Management"

    Public Overrides Function ToString() As String
        ' A null or empty header text falls back to the literal "Value".
        Return If(String.IsNullOrEmpty(_headerText), "Value", _headerText)
    End Function

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' The editor's Add button can create only this header type.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerReferenceLineCoordinateTableHeader_DEPRECATED)}
        End Function

        Protected Overrides Sub ShowHelp()
            AegisHelp.ShowHelp()
        End Sub
    End Class

#End Region

#Region "   Values"

    Public Function getValue(coordinate As UUBase.Common.Math.Geometry.Point3, projectIsBaseUnits As Boolean) As String
        ' NaN is only a starting value: each axis case overwrites it, and any other Value returns
        ' an empty cell before formatting. For example, Value 2 reads coordinate.z.
        Dim converted As Double = Double.NaN
        Select Case Value
            Case TableField.x
                converted = convert(coordinate.x, projectIsBaseUnits)
            Case TableField.y
                converted = convert(coordinate.y, projectIsBaseUnits)
            Case TableField.z
                converted = convert(coordinate.z, projectIsBaseUnits)
            Case Else
                Return String.Empty
        End Select

        Return formatColumnValue(converted, projectIsBaseUnits)
    End Function

    Public Function getTotal(ring As RingEntity, projectIsBaseUnits As Boolean) As String
        ' Always an empty string, whatever ring is passed.
        Return String.Empty
    End Function

#End Region

End Class
