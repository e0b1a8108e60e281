' Builds the right-click menu for a custom variables grid from four buttons. Each button's click
' is forwarded as one of the public events, so the owning form performs the actual new, delete,
' copy or paste work. A read-only menu keeps its buttons but hides all except copy. Popup enables
' delete and copy from the grid's current row selection around showing the menu.
Option Strict On
Option Explicit On
Public Class CustomVariablesGridContextMenu
    Inherits CalteNor.BasicGridContextMenu
#Region "Events"
    ''' <summary>
    ''' Every event passes on the clicked ButtonItem as sender, not this menu.
    ''' </summary>
    Public Event CopyPressed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PastePressed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event NewRowPressed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DeletePressed(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Each button field is set once in the constructor and exposed through a matching read-only
    ''' property.
    ''' </summary>
    Private _NewRowButton As DevComponents.DotNetBar.ButtonItem
    Private _DeleteRowsButton As DevComponents.DotNetBar.ButtonItem
    Private _CopyButton As DevComponents.DotNetBar.ButtonItem
    Private _PasteCellsButton As DevComponents.DotNetBar.ButtonItem

#End Region

    ''' <summary>
    ''' The menu of the custom variables grid: new row, delete rows, copy and paste. A read-only
    ''' grid (isReadOnly True) is offered copy only.
    ''' </summary>
    Public Sub New(isReadOnly As Boolean)
        _NewRowButton = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Add_New_Row) With {.Visible = Not isReadOnly}
        _DeleteRowsButton = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Delete_Rows) With {.Visible = Not isReadOnly}
        _CopyButton = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Copy)
        _PasteCellsButton = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Paste) With {.Visible = Not isReadOnly}
        AddHandler _NewRowButton.Click, AddressOf _NewRowButton_Click
        AddHandler _DeleteRowsButton.Click, AddressOf _DeleteRowsButton_Click
        AddHandler _CopyButton.Click, AddressOf _CopyButton_Click
        AddHandler _PasteCellsButton.Click, AddressOf _PasteButton_Click
        ' All four buttons are added even when hidden, so the Visible flags set above alone decide
        ' what the user sees.
        SubItems.AddRange({_NewRowButton, _DeleteRowsButton, _CopyButton, _PasteCellsButton})
    End Sub

#Region "Public Properties"
    Public ReadOnly Property NewRowButton() As DevComponents.DotNetBar.ButtonItem
        Get
            Return _NewRowButton
        End Get
    End Property

    Public ReadOnly Property DeleteRowsButton() As DevComponents.DotNetBar.ButtonItem
        Get
            Return _DeleteRowsButton
        End Get
    End Property

    Public ReadOnly Property CopyButton() As DevComponents.DotNetBar.ButtonItem
        Get
            Return _CopyButton
        End Get
    End Property

    Public ReadOnly Property PasteCellsButton() As DevComponents.DotNetBar.ButtonItem
        Get
            Return _PasteCellsButton
        End Get
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' When grid_panel is Nothing the menu is not shown at all.
    ''' </summary>
    Public Overloads Overrides Sub Popup(ByVal p As System.Drawing.Point, ByVal grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)
        If grid_panel IsNot Nothing Then
            ' With SelectedRowCount 0, delete and copy are both disabled. With 3 selected rows,
            ' both are enabled.
            _DeleteRowsButton.Enabled = grid_panel.SelectedRowCount > 0
            MyBase.Popup(p)
            ' The copy button's state is set only after the base Popup call returns, while the
            ' delete button's state is set before it.
            _CopyButton.Enabled = grid_panel.SelectedRowCount > 0
        End If
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The four click handlers only re-raise the matching event.
    ''' </summary>
    Private Sub _NewRowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent NewRowPressed(sender, e)
    End Sub

    Private Sub _DeleteRowsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent DeletePressed(sender, e)
    End Sub

    Private Sub _CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub _PasteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent PastePressed(sender, e)
    End Sub
#End Region

End Class
