Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls

Namespace StromaSuperGrid.Columns
    ''' <summary>
    ''' Adds no members, so it behaves like a plain GridColumn.
    ''' </summary>
    Public Class ColumnColorPicker
        Inherits GridColumn
    End Class
End Namespace
