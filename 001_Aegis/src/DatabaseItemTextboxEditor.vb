''' <summary>
''' Grid text box editor that runs the base setup and then makes its cell read-only when the row's
''' data item is a CostRule flagged as a database item. Cells with no row, or with no CostRule, stay
''' as the base setup left them.
''' </summary>
Public Class DatabaseItemTextboxEditor
    Inherits DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides Sub InitializeContext(cell As DevComponents.DotNetBar.SuperGrid.GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
        MyBase.InitializeContext(cell, style)
        Dim my_row As DevComponents.DotNetBar.SuperGrid.GridRow = cell.GridRow
        If my_row Is Nothing Then Exit Sub
        Dim my_rule = TryCast(my_row.DataItem, CostRule)
        If my_rule IsNot Nothing Then
            If my_rule.isDatabaseItem Then
                Me.EditorCell.ReadOnly = True
            End If
        End If
    End Sub
End Class
