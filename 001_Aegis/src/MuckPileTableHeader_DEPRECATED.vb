''' <summary>
''' Defines a report table column header whose column kind is chosen from the TableField
''' enumeration. It has two constructors: one for the collection editor and one that reads the
''' column back from a stream through TableHeader. The nested CollectionEditor makes the designer
''' create only this type. ColumnValue stores the field as the base Value and, only when it changes,
''' picks a unit converter and raises a change notice. The numeric cases follow the enum's default
''' ordinals: 1–3 are the bounds and Range, converted mm to m; 4 is ValuePerTonne, currency per
''' tonne or kg; 5 is Tonnage; every other field gets no converter. ToString falls back to a
''' resource string when the header text is empty.
''' </summary>
Public Class MuckPileTableHeader_DEPRECATED
    Inherits TableHeader

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(MuckPileTableHeader_DEPRECATED)}
        End Function

    End Class


    Public Enum TableField
        Description
        LowerBound
        UpperBound
        Range
        ValuePerTonne
        Tonnage
        Value
        Blank
        TonnageBarGraph
    End Enum

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    Public Property ColumnValue() As TableField
        Get
            Return CType(Value, TableField)
        End Get
        Set(newValue As TableField)
            If Me.Value <> newValue Then
                Me.Value = newValue
                setUnitConverter()
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property
    Private Sub setUnitConverter()
        Select Case Me.Value
            Case 1, 2, 3
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.mm, UUBase.Common.Math.Units.Length.Unit.m)
            Case 4
                _unitConverter = New UUBase.Common.Math.Units.FixedUnitPerWeightUnitConverter(_CurrencyFormatter.CurrencySymbol, UUBase.Common.Math.Units.Weight.unit.Tonne, UUBase.Common.Math.Units.Weight.unit.kg)
            Case 5
                _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.Tonne, UUBase.Common.Math.Units.Weight.unit.kg)
            Case Else
                _unitConverter = Nothing
        End Select
    End Sub

    Public Overrides Function ToString() As String
        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        Else
            Return My.Resources.UI_Strings.str_Ring_Data
        End If
    End Function

End Class
