''' <summary>
''' A grid column of colours: the colour-picker column under the name the grids give it.
''' </summary>
Public Class GridColumnColor
    Inherits StromaSuperGrid.Columns.ColumnColorPicker

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

End Class
