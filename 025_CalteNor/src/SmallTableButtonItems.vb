Imports DevComponents.DotNetBar

''' <summary>
''' The small buttons of a table's tool bar; the form that holds the table handles their Click.
''' </summary>
Public Class SmallCopyCellsTableButtonItem
    Inherits ButtonItem

    Public Sub New()
        Text = My.Resources.Strings.str_Copy1
        Tooltip = Text
    End Sub
End Class

Public Class SmallPasteCellsTableButtonItem
    Inherits ButtonItem

    Public Sub New()
        Text = My.Resources.Strings.str_Paste1
        Tooltip = Text
    End Sub
End Class

Public Class SmallClearCellTableButtonItem
    Inherits ButtonItem

    Public Sub New()
        Text = My.Resources.Strings.str_Clear
        Tooltip = Text
    End Sub
End Class

Public Class SmallDeleteRowTableButtonItem
    Inherits ButtonItem

    Public Sub New()
        Text = My.Resources.Strings.str_Delete
        Tooltip = Text
    End Sub
End Class

Public Class SmallAddRowTableButtonItem
    Inherits ButtonItem
End Class
