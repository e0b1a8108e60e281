' A switch-button cell editor for the grid whose context setup defers entirely to the base editor,
' with a nested holder for on and off texts and colours.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.Drawing

Namespace StromaSuperGrid.CellEditor
    Public Class GenericSwitch
        Inherits GridSwitchButtonEditControl

        Public Class InputArguments
            Public Property OnText As String
            Public Property OffText As String
            Public Property OnColor As Color
            Public Property OffColor As Color
        End Class

        Public Overrides Sub InitializeContext(cell As GridCell, style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(cell, style)
        End Sub
    End Class
End Namespace
