' Shows a grid of report files that failed to load, pairing each file path with its exception's
' message, and lets the user open Explorer with that file selected. The constructor turns two
' parallel lists into a binding list of rows and attaches a one-item context menu. A click on that
' menu item and a double-click on a row both end in OpenFileLocation, which accepts only data rows
' and launches Explorer.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports System.IO

Public Class ReportLoadingErrorForm


    Dim _filenames As List(Of String)
    Dim _exceptions As List(Of Exception)
    Dim grid_datasource As ComponentModel.BindingList(Of ReportLoadErrorRow)

    ''' <summary>One row per report file that failed to load, with the reason it failed.</summary>
    Public Sub New(ByVal filenames As List(Of String), ByVal exceptions As List(Of Exception))
        InitializeComponent()
        _filenames = filenames
        _exceptions = exceptions
        grid_datasource = New ComponentModel.BindingList(Of ReportLoadErrorRow)
        ' Pairs the lists by index and stops at the shorter one, so 3 filenames with 2 exceptions
        ' give 2 rows and the third filename is not shown.
        For i As Integer = 0 To System.Math.Min(filenames.Count, exceptions.Count) - 1
            grid_datasource.Add(New ReportLoadErrorRow(filenames(i), exceptions(i)))
        Next
        grid_exceptions.DataSource = grid_datasource
        Dim menu As New OpenFolderContextMenu()
        AddHandler menu.click, AddressOf ContextMenuItemClick
        grid_exceptions.RowContextMenu = menu
    End Sub

    Public Sub OpenFileLocation(ByVal grid_container As GridContainer)
        ' Anything other than a row bound to a ReportLoadErrorRow, such as a group row, is ignored.
        Dim grid_row As GridRow = TryCast(grid_container, GridRow)
        If grid_row Is Nothing Then Exit Sub
        Dim grid_o As ReportLoadErrorRow = TryCast(grid_row.DataItem, ReportLoadErrorRow)
        If grid_o Is Nothing Then Exit Sub

        ' The path is wrapped in quotes so a path containing spaces stays a single argument, and
        ' /select makes Explorer highlight the file inside its folder.
        Process.Start("Explorer.exe", "/e, /select,""" & grid_o.Path & """")

    End Sub
    Private Sub ContextMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' With nothing selected the menu click does nothing; otherwise the grid's active row is
        ' opened.
        If grid_exceptions.SuperGridControl1.GetSelectedElements.Count = 0 Then Exit Sub

        Me.OpenFileLocation(Me.grid_exceptions.PrimaryGrid.ActiveRow)

    End Sub

    Private Sub grid_exceptions_RowDoubleClick(sender As Object, e As GridRowDoubleClickEventArgs) Handles grid_exceptions.RowDoubleClick
        Me.OpenFileLocation(e.GridRow)

    End Sub
    Private Class OpenFolderContextMenu
        Inherits CalteNor.BasicGridContextMenu

        ''' <summary>
        ''' Relays the menu item's Click, so the form subscribes to the menu without reaching into
        ''' its item.
        ''' </summary>
        Public Event click(ByVal sender As Object, ByVal e As System.EventArgs)
        Public ReadOnly Property item_open As ButtonItem
        Public Sub New()
            MyBase.New()
            Me._item_open = New ButtonItem
            _item_open.Name = "item_open"
            _item_open.Text = "開啟資料夾"
            _item_open.Symbol = "xf115"

            Me.SubItems.Add(_item_open)

            AddHandler _item_open.Click, AddressOf btnClicked
        End Sub
        Private Sub btnClicked(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent click(sender, e)
        End Sub
    End Class

    Private Class ReportLoadErrorRow

        ''' <summary>
        ''' These constants equal the names of the properties below.
        ''' </summary>
        Public Const Field_Path As String = "Path"
        Public Const Field_Filename As String = "Filename"
        Public Const Field_Message As String = "Message"


        Private _exception As Exception
        Private _path As String

        Public Sub New(ByVal path As String, ByVal exception As Exception)
            _path = path
            _exception = exception
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property
        Public ReadOnly Property Filename As String
            Get
                ' Returns the text after the last directory separator, so "C:\r\a.rpt" gives
                ' "a.rpt".
                Return IO.Path.GetFileName(_path)
            End Get
        End Property
        Public ReadOnly Property Message As String
            Get
                Return _exception.Message
            End Get
        End Property
    End Class

End Class
