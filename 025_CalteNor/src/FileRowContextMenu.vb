' Builds the right-click menu for file rows in a SuperGrid panel. It has three buttons, and each
' button's click is forwarded as one of the class's own events, so owners subscribe to
' OpenPressed, OpenFileLocationPressed and RemoveItemFromListPressed rather than to the buttons
' themselves. Before showing the menu, Popup sets which buttons are enabled from the panel's
' current selection.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Drawing

Public Class FileRowContextMenu
    Inherits CalteNor.BasicGridContextMenu
    Public Event OpenFileLocationPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event RemoveItemFromListPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event OpenPressed(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' These buttons are built once in New and kept for the menu's lifetime. The accessors expose
    ''' them read-only, so callers can adjust them but cannot replace them.
    ''' </summary>
    Private OpenFileLocation As ButtonItem
    Private RemoveFile As ButtonItem
    Private Open As ButtonItem

#Region "Accessors"


    Public ReadOnly Property OpenFileLocationButton() As ButtonItem
        Get
            Return Me.OpenFileLocation

        End Get
    End Property

    Public ReadOnly Property RemoveFileButton() As ButtonItem
        Get
            Return Me.RemoveFile

        End Get
    End Property

    Public ReadOnly Property OpenButton() As ButtonItem
        Get
            Return Me.Open

        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>The menu of a file row: Open, Open File Location and Remove Item from List, each raising its event.</summary>
    Public Sub New()
        Open = New ButtonItem("Open", "Open")
        OpenFileLocation = New ButtonItem("OpenFileLocation", My.Resources.Strings.str_Open_File_Location)
        RemoveFile = New ButtonItem("RemoveFile", My.Resources.Strings.str_Remove_Item_from_List)
        AddHandler Open.Click, AddressOf Open_Click
        AddHandler OpenFileLocation.Click, AddressOf OpenFileLocation_Click
        AddHandler RemoveFile.Click, AddressOf RemoveFile_Click
        ' The order of this array is the order in which the items are added to the menu.
        SubItems.AddRange({Open, OpenFileLocation, RemoveFile})
    End Sub

    ''' <summary>
    ''' If grid_panel is Nothing, the menu is not shown and the button states keep whatever Popup
    ''' last set.
    ''' </summary>
    Public Overrides Sub Popup(ByVal p As Point, ByVal grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)

        'Scope the only options that are available when multiple files have been selected

        If Not grid_panel Is Nothing Then
            ' Any count other than one disables both Open items. For example, with 3 rows
            ' selected, Open and Open File Location are disabled while Remove stays enabled,
            ' because RemoveFile is never toggled here.
            Me.Open.Enabled = grid_panel.SelectedRowCount = 1
            Me.OpenFileLocation.Enabled = grid_panel.SelectedRowCount = 1
            MyBase.Popup(p)
        End If

    End Sub
#End Region

#Region "Event Generators"

    Private Sub Open_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender passed on is the clicked ButtonItem, not this menu.
        RaiseEvent OpenPressed(sender, e)
    End Sub

    Private Sub OpenFileLocation_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent OpenFileLocationPressed(sender, e)
    End Sub

    Private Sub RemoveFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent RemoveItemFromListPressed(sender, e)
    End Sub


#End Region

End Class
