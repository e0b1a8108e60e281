Imports DevComponents.DotNetBar.SuperGrid

''' <summary>
''' The hole grid's editor of a hole's breakthrough flag: a check box alone in the cell. A cell
''' whose value is not a Boolean (a row without a hole, an empty cell) shows unchecked.
''' </summary>
Public Class BreakthroughEditControl
    Inherits GridCheckBoxXEditControl

    Public Sub New()
        MyBase.New()
        Text = String.Empty
    End Sub

    Public Overrides Property EditorValue As Object
        Get
            Return Checked
        End Get
        Set(value As Object)
            Checked = TypeOf value Is Boolean AndAlso CBool(value)
        End Set
    End Property

End Class
