' Extends the switch-button cell editor so that cells in rows bound to a HoleGridSlotRow are
' hidden and cannot be edited.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Public Class EditControlHoleGridSwitchButton

    Inherits CalteNor.EditControlSwitchButton

    Public Sub New()

        MyBase.New()

    End Sub

    Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle)

        MyBase.InitializeContext(cell, style)
        ' This runs after the base setup, so these values replace any Visible or ReadOnly values
        ' that setup gave the cell.
        If TypeOf cell.GridRow.DataItem Is HoleGridSlotRow Then
            cell.Visible = False
            cell.ReadOnly = True
        End If

    End Sub

End Class
