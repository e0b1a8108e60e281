Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls

Namespace StromaSuperGrid.Columns
    ''' <summary>
    ''' A column of colours, each picked in its cell with a colour picker.
    ''' </summary>
    Public Class ColumnColorPicker
        Inherits GridColumn

        Public Sub New(ByVal name As String)
            MyBase.New(name)
            EditorType = GetType(GridColorPickerEditControl)
        End Sub
    End Class
End Namespace
