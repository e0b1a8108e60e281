Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls
''' <summary>
''' This class adds no members, so it behaves exactly like GridColumn.
''' </summary>
Friend Class DefaultGridColumn
   Inherits GridColumn

End Class
End Namespace
