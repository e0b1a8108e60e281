Imports DevComponents.DotNetBar
Imports Serilog
Imports UU_CAD
Imports CalteNor
Imports UUBase.IO
Imports UUBase.Geometry
Imports Geom = UUBase.Geometry
Imports VectorVisual = CalteNor.Elements
Imports PointD = UUBase.Geometry.PointD
Imports UUBase
Imports UUBase.CoordinateReferenceSystem
Imports UUBase.Data.Core.Files
Imports Newtonsoft.Json
Imports DevExpress.Data.Async
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Client.Safenet
Imports calmeZo.Licensing.Api
Imports UUBase.Licensing.Entities.Milarex
Imports System.IO.Compression
Imports System.Web
Imports UUBase.Data
Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is only created when the designer adds non-control components, so it
            ' can be Nothing here.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form still releases its handle and child controls
            ' even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.item_panel_debug = New DevComponents.DotNetBar.ItemPanel
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.panel_preview = New DevComponents.DotNetBar.PanelEx
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.btn_dock_forms = New DevComponents.DotNetBar.ButtonItem
        Me.btn_pull_form_no_close = New DevComponents.DotNetBar.ButtonItem
        Me.btn_pull_n_close = New DevComponents.DotNetBar.ButtonItem
        Me.btn_pull_form_no_close_1 = New DevComponents.DotNetBar.ButtonItem
        Me.BtnOldDebug = New DevComponents.DotNetBar.ButtonItem
        Me.PanelEx1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'item_panel_debug
        '
        Me.item_panel_debug.AutoScroll = True
        '
        '
        '
        Me.item_panel_debug.BackgroundStyle.Class = ""
        Me.item_panel_debug.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.item_panel_debug.ContainerControlProcessDialogKey = True
        Me.item_panel_debug.Dock = System.Windows.Forms.DockStyle.Left
        Me.item_panel_debug.DragDropSupport = True
        Me.item_panel_debug.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.item_panel_debug.LicenseKey = "F962CEC7-CD8F-4911-A9C9-E68AA8A5273E"
        Me.item_panel_debug.Location = New System.Drawing.Point(0, 25)
        Me.item_panel_debug.Name = "item_panel_debug"
        Me.item_panel_debug.ReserveLeftSpace = False
        Me.item_panel_debug.Size = New System.Drawing.Size(230, 545)
        Me.item_panel_debug.TabIndex = 0
        Me.item_panel_debug.Text = "ToolPaneLeft"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.ButtonX1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelEx1.Location = New System.Drawing.Point(0, 570)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(860, 34)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 1
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(393, 6)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX1.TabIndex = 1
        Me.ButtonX1.Text = "Close"
        '
        'panel_preview
        '
        Me.panel_preview.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_preview.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_preview.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_preview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_preview.Location = New System.Drawing.Point(230, 25)
        Me.panel_preview.Name = "panel_preview"
        Me.panel_preview.Size = New System.Drawing.Size(630, 545)
        Me.panel_preview.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_preview.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_preview.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panel_preview.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_preview.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_preview.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_preview.Style.GradientAngle = 90
        Me.panel_preview.TabIndex = 5
        Me.panel_preview.Text = "PanelDesign"
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_dock_forms, Me.btn_pull_form_no_close, Me.BtnOldDebug})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(860, 25)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabIndex = 12
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'btn_dock_forms
        '
        Me.btn_dock_forms.AutoCheckOnClick = True
        Me.btn_dock_forms.Checked = True
        Me.btn_dock_forms.Name = "btn_dock_forms"
        Me.btn_dock_forms.Text = "Dock tool forms with main view"
        Me.btn_dock_forms.Tooltip = "Dock tool forms with main view and auto hide on toolbar into the left docking bar" & _
            ""
        '
        'btn_pull_form_no_close
        '
        Me.btn_pull_form_no_close.Name = "btn_pull_form_no_close"
        Me.btn_pull_form_no_close.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_pull_n_close, Me.btn_pull_form_no_close_1})
        Me.btn_pull_form_no_close.Text = "Bar1"
        Me.btn_pull_form_no_close.Tooltip = "Dock active view with the main view"
        '
        'btn_pull_n_close
        '
        Me.btn_pull_n_close.Name = "btn_pull_n_close"
        Me.btn_pull_n_close.Text = "C"
        Me.btn_pull_n_close.Tooltip = "Dock active view with the main view"
        '
        'btn_pull_form_no_close_1
        '
        Me.btn_pull_form_no_close_1.Name = "btn_pull_form_no_close_1"
        Me.btn_pull_form_no_close_1.Text = "P"
        Me.btn_pull_form_no_close_1.Tooltip = "Dock active view with the main view"
        '
        'BtnOldDebug
        '
        Me.BtnOldDebug.Name = "BtnOldDebug"
        Me.BtnOldDebug.Text = "Old"
        '
        'NewDebugForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 604)
        Me.Controls.Add(Me.panel_preview)
        Me.Controls.Add(Me.item_panel_debug)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "NewDebugForm"
        Me.Text = "NewDebugForm"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Being WithEvents, assigning a new control to one of these fields moves any Handles-clause
    ''' handlers onto the new instance.
    ''' </summary>
    Friend WithEvents item_panel_debug As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' panel_preview is docked Fill and added to Controls first, and WinForms lays out docked
    ''' controls in reverse order of addition. Bar1 (top, 25 high), PanelEx1 (bottom, 34 high) and
    ''' item_panel_debug (left, 230 wide) therefore claim their space first. In the 860 by 604
    ''' client area this leaves panel_preview 860 - 230 = 630 wide and 604 - 25 - 34 = 545 high,
    ''' placed at (230, 25).
    ''' </summary>
    Friend WithEvents panel_preview As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' ButtonX1 is anchored to Top only, so on a width change it moves by half the change. Its
    ''' centre starts at 393 + 75 / 2 = 430.5, about the middle of the 860-wide PanelEx1, so the
    ''' button stays centred when the form is resized.
    ''' </summary>
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Only three items sit directly on the bar. btn_pull_n_close and btn_pull_form_no_close_1 are
    ''' sub-items of btn_pull_form_no_close and appear in its drop-down instead.
    ''' </summary>
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    ''' <summary>
    ''' AutoCheckOnClick flips Checked on every click, and Checked starts as True.
    ''' </summary>
    Friend WithEvents btn_dock_forms As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_pull_form_no_close As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_pull_n_close As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_pull_form_no_close_1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BtnOldDebug As DevComponents.DotNetBar.ButtonItem

#Region "Members"

    Private m_fontPrimary As Font
    Private m_fontSecondary As Font
    Private m_stateManager As StateManager
    Private m_viewport As CADViewportControl
    Private m_repositoryService As CompressedFlatFileRepositoryService

    ''' <summary>
    ''' Automatically dock tool forms in the main editor view and hide them when the user click the toolbar button - Boolean value.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_autoDockForms As Boolean
    Public Const PI_AUTO_DOCK_FORMS As String = "AutoDockForms"
    Private m_isActive As Boolean
    Private m_buttonItem1 As ButtonItem
    Private m_buttonItem2 As ButtonItem
    ''' <summary>
    ''' In the code shown, this event is raised only through OnPropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private m_mesh As CADMesh
    ''' <summary>
    ''' Shared, so every instance of this form draws from one sequence; System.Random is not
    ''' thread-safe, so use it from one thread.
    ''' </summary>
    Private Shared s_random As Random

    Private Const COL_RING_ID As String = "RINGID"
    Private Const COL_HOLE_ID As String = "HOLEID"
    Private Const COL_CHARGE_COLLAR As String = "CHARGE COLLAR"
    Private Const COL_CHARGE_TOE As String = "CHARGE TOE"
    Private Const COL_CHARGE_LENGTH_TOTAL As String = "CHARGE LENGTH TOTAL"
    Private Const COL_EXPLOSIVE_NAME As String = "EXPLOSIVE NAME"

    Private m_debugOutput1 As BasicDebugOutputControl

    Private m_vulcanLicense As VulcanLicense
    Private m_debugOutput2 As BasicDebugOutputControl
    Private m_licenseCheckWorker As VulcanLicenseCheckWorker

    Private m_itemGroups As Dictionary(Of String, List(Of BaseItem))
    Private m_isRefreshing As Boolean

#End Region

    ''' <summary>
    ''' This is Protected, so forms derived from this one can raise the event for their own
    ''' properties through the same path.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so no null check is needed. A
        ' Nothing or empty name means all properties changed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
