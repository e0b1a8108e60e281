Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Math.Units

''' <summary>
''' Drop-down cell editor of the cost model grid's "Per" column: the units a cost is given per
''' (Cost.unit), shown by their names.
''' </summary>
Public Class GridDropDownComboBoxSmallCostUnitChoices
    Inherits GridComboBoxExEditControl

    Public Sub New()
        DropDownStyle = ComboBoxStyle.DropDownList
        FormattingEnabled = True
        AddHandler Format, AddressOf FormatUnit
        For Each u As Cost.unit In [Enum].GetValues(GetType(Cost.unit))
            Items.Add(u)
        Next
    End Sub

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            If TypeOf EditorValue Is Cost.unit Then Return Cost.getName(DirectCast(EditorValue, Cost.unit))
            Return MyBase.EditorFormattedValue
        End Get
    End Property

    Private Sub FormatUnit(sender As Object, e As ListControlConvertEventArgs)
        If TypeOf e.ListItem Is Cost.unit Then e.Value = Cost.getName(DirectCast(e.ListItem, Cost.unit))
    End Sub

End Class
