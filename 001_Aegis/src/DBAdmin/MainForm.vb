' The database administration window, holding a navigation pane with one grid per record kind
' (mines, explosives, rocks, primers, detonators, drill rigs) and ribbon or menu commands for
' export, print, clipboard copy, help and closing windows. The constructors take the global
' settings and one repository, give that repository to every repository field the form uses, and
' remember which grid to show and which item to open. The Load handler then builds the status
' strip, sets the display units from the active project, runs the query, checks the requested
' navigation button and, when an item was given, opens it through the grid's before-edit handler.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor

Namespace DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm

    Inherits ChildFormSuperClass

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' One export item per record kind, covering the navigation-pane kinds plus suppliers and the
    ''' rotation and dump conventions.
    ''' </summary>
    Friend WithEvents ExportAllMinesMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllSuppliersMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllExplosivesMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllPrimersMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllDetonatorsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllRocksMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllDrillRigsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllRotationConventionsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllDumpConventionsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rb_close As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_close_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_close_window As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintPreviewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Each navigation panel pairs with a button and holds that kind's grid; the Load handler picks
    ''' the button to check by position.
    ''' </summary>
    Friend WithEvents MainNavigationBar As DevComponents.DotNetBar.NavigationPane
    Friend WithEvents MinesNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents MinesNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExplosivesNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents ExplosivesNPGridControl As Stroma.Grid.GridControl
    Friend WithEvents ExplosivesNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MinesNPGridControl As Stroma.Grid.GridControl
    Friend WithEvents DrillRigsNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents DrillRigsNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrillRigsNPGridControl As Stroma.Grid.GridControl
    Friend WithEvents RocksNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents RocksNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RocksNPGridControl As Stroma.Grid.GridControl
    Friend WithEvents PrimersNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents PrimersNPGridControl As Stroma.Grid.GridControl
    Friend WithEvents PrimersNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DetonatorsNavigationPane As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents DetonatorsNavigationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DetonatorsNPGridControl As Stroma.Grid.GridControl
    ''' <summary>
    ''' Dock sites used by DotNetBarManager1, whose MDI docking the constructor switches on.
    ''' </summary>
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite

#Region "Globals"
    ''' <summary>
    ''' compressed repository service
    ''' </summary>
    Private Repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
    ''' <summary>
    ''' last selected grid
    ''' </summary>
    Dim LastSelectedGrid As Tuple(Of Stroma.Grid.GridControl, UUBase.Common.Core.Interfaces.ICoreEntity)
    ''' <summary>
    ''' Status strip parts for the return code, a progress bar, the cursor and the project.
    ''' </summary>
    Private ReturnCodeStatusLabel As ToolStripStatusLabel
    Private ReturnCodeStatusLabelIn As ToolStripProgressBar
    Private CursorStatusLabel As ToolStripStatusLabel
    Private ProjectStatusLabel As ToolStripStatusLabel
    Dim UpdateSettings As Boolean

    ''' <summary>
    ''' Setting name for the display-units choice, which the Load handler first takes from the
    ''' active project's Metric flag.
    ''' </summary>
    Const DisplayBaseUnitSettingName As String = "DisplayBaseUnits"
    ''' <summary>
    ''' parameter for the cartesian setting
    ''' </summary>
    Private RowStringAlignment, ColumnStringAlignment, CellStringAlignment As StringAlignment


    ''' <summary>
    ''' Timer to refresh the linked tables cache from json files
    ''' </summary>
    Private LinkedTablesCacheTimer As Timer


    ''' <summary>
    ''' The repository has been changed
    ''' </summary>
    Public RepositoryChanged As Boolean

    ''' <summary>
    ''' Status strip label for a GUID.
    ''' </summary>
    Private GUIDLabel As ToolStripStatusLabel
    ''' <summary>
    ''' Chosen at construction and read in the Load handler as an index into the navigation button
    ''' array.
    ''' </summary>
    Private _gridToDisplay As GridToDisplay
    ''' <summary>
    ''' When not Nothing, the Load handler passes this item to OnGridBeforeEdit so its editor opens
    ''' as soon as the form loads.
    ''' </summary>
    Private _itemToDisplay As Object

#End Region

    ''' <summary>
    ''' Opens the database window on the repository, with the mines' grid shown.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService)
        ' The default view shows the mines grid and opens no editor.
        Me.New(globalSettings, repository, GridToDisplay.Mine, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the database window on the repository with the grid of one kind shown and, when an
    ''' item is given, its editor open.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService, ByVal grid As GridToDisplay, ByVal item As Object)
        InitializeComponent()
        ' Must be set before Load, which reads ActiveProject.Metric from it.
        _global = globalSettings
        ' The pieces of this form name the one repository under several names.
        Me.Repository = repository : m_CompressFRSRepo = repository : compressedRepository = repository : fileRepository = repository
        flatFileRepositoryService = repository : RepositoryService = repository : _rfService = repository
        ' Both choices wait for the Load handler, since acting on them needs the status strip and
        ' the query run first.
        _gridToDisplay = grid
        _itemToDisplay = item
        ' Editors open as document tabs, which the docking manager makes from MDI children.
        DotNetBarManager1.EnableMdiFormDocking = True
        ' The designer leaves these menus on no grid.
        RocksNPGridControl.ContextMenuStrip = RocksContextMenuStrip
        PrimersNPGridControl.ContextMenuStrip = PrimersContextMenuStrip
        DetonatorsNPGridControl.ContextMenuStrip = DetonatorsContextMenuStrip
    End Sub

    ''' <summary>
    ''' Order matters here: the status strip and display units are set up before the query, and the
    ''' pane and editor are chosen only after it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GenerateAppMainStatus(MainStatusStrip)
        ' Display units follow the active project's Metric flag, so each window opens in that
        ' project's units.
        DisplayBaseUnits = _global.ActiveProject.Metric
        PreformQuery()
        ' Positions follow the numeric GridToDisplay value: a value of 2 checks
        ' ExplosivesNavigationButton, while 1 maps to Nothing and checks no button. A value
        ' outside 0 through 6 raises IndexOutOfRangeException.
        Dim buttons() As ButtonItem = {MinesNavigationButton, Nothing, ExplosivesNavigationButton, RocksNavigationButton, PrimersNavigationButton, DetonatorsNavigationButton, DrillRigsNavigationButton}
        If buttons(_gridToDisplay) IsNot Nothing Then buttons(_gridToDisplay).Checked = True
        ' Reuses the grid edit handler so the given item opens as if the user began editing it in
        ' a grid; the event's other two arguments are left as Nothing.
        If _itemToDisplay IsNot Nothing Then OnGridBeforeEdit(Me, New Stroma.Grid.BeforeEditEventArgs(_itemToDisplay, Nothing, Nothing))
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component list
        ' throws.
        Try
            ' The component list is freed only on an explicit Dispose; when disposing is False no
            ' managed objects are touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
