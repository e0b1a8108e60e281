' A DotNetBar button item that serves as a base for grid context menus; Popup shows it at a point,
' and subclasses can override Popup and build entries with MenuEntry.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Public Class BasicGridContextMenu
    Inherits DevComponents.DotNetBar.ButtonItem


    Public Overridable Overloads Sub Popup(p As System.Drawing.Point, grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)
        ' The base popup takes only the point.
        MyBase.Popup(p)
    End Sub

    ''' <summary>An entry of the menu, its click joined to the handler.</summary>
    Protected Shared Function MenuEntry(text As String, handler As EventHandler) As ButtonItem
        Dim entry As New ButtonItem(String.Empty, text)
        AddHandler entry.Click, handler
        Return entry
    End Function

End Class
