Option Explicit On
Imports DevComponents.DotNetBar.SuperGrid

Public Class EditControlSwitchButton
  Inherits GridSwitchButtonEditControl
  'NOTE: GridSwitchButtonEditControl class is partially implementing ICellGridEditControl
  '        Must implement the following methods:
  '               InitializeContext(cell as GridCell, style as CellVisualStyle)


  Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
    'BaseX is implementing ICellGridEditControl.Initialize to store style info.
    'http://www.devcomponents.com/redir/devcomponents/v3_2/X3OLUG/Default.htm?topic=html/WorkingwiththeGridSwitchButtonColumn.htm
    If cell.GridRow IsNot Nothing Then
      Dim ro As IContainReadonlyProperties = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
      If ro IsNot Nothing Then
        ' Read-only is recomputed on every initialization from the row item's list, matched by the
        ' column's DataPropertyName. Items without that interface keep the cell's current setting.
        cell.ReadOnly = ro.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
      End If
      MyBase.InitializeContext(cell, style)
    End If
  End Sub


End Class
