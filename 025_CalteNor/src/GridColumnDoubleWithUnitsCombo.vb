''' <summary>
''' A grid column of values with a unit, each picked from BaseValues (in the base unit) and shown
''' in the column's unit.
''' </summary>
Public Class GridColumnDoubleWithUnitsCombo
    Inherits GridColumnDecimalWithUnits

    Private _baseValues As List(Of Double)

    Public Sub New(ByVal name As String)
        MyBase.New(name)
        EditorType = GetType(EditControlComboDoubleWithUnits)
        RefreshEditors()
    End Sub

    Public Property BaseValues As List(Of Double)
        Get
            Return _baseValues
        End Get
        Set(ByVal value As List(Of Double))
            _baseValues = value
            RefreshEditors()
        End Set
    End Property

    Protected Overrides Sub RefreshEditors()
        EditorParams = New Object() {New EditControlComboDoubleWithUnits.InputArguments(_baseValues, DisplayedDigits, DisplayTrailingZeros, UnitConverter, DisplayUnit)}
    End Sub

End Class
