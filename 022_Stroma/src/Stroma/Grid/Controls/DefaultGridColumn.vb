' SuperGrid column that only passes its caption to GridColumn.
Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls
Friend Class DefaultGridColumn
   Inherits GridColumn

   Public Sub New(ByVal caption As String)
      MyBase.New(caption)
   End Sub

End Class
End Namespace
