' Declares part of a report editor child form that inherits ChildFormSuperClass and raises
' property change notifications through INotifyPropertyChanged. Its WithEvents buttons form ribbon
' menus for project, scenario and ring set reports, such as cost comparisons, hole tables, drill
' angles and explosive tables. Per-instance fields hold the ring set, blast and scenario being
' reported on, the report objects, a dirty flag and loading flags, while one logger is shared by
' every instance. A GDI import reads the raw bytes behind an enhanced metafile handle.
Imports DevComponents.DotNetBar
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Serilog
Imports DevExpress.XtraGrid.Views.Layout
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers in the partial class can attach to these buttons through
    ''' Handles clauses, and any such clause must be updated if a field is renamed.
    ''' </summary>
    Friend WithEvents mi_project_compare_ringset_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_compare_explosive_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_compare_detonator_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_compare_primer_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_scenario As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_blast_summary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_ringset_summary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExtendedHoleTableButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_explosive_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem17 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem18 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem19 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem20 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem21 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_ring_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_ring_costs_summary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_blast_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_explosive_cost As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_primer_cost As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_scenario_detonator_cost As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_ringset As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_summary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_long_section_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_planview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_delay_timing_view_rs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_view_by_index_rs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_hole_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_drill_angle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_length_diameter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_explosives As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_rs_primer_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem8 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_rs_detonator_by_leg_length As DevComponents.DotNetBar.ButtonItem

#Region "Constants"

    Private Const MAX_REPORT_FILE_COUNT As Integer = 10
    ''' <summary>
    ''' Public, so code outside this form can read the property under the same key string.
    ''' </summary>
    Public Const RIBBON_COLOR_SCHEME_PROPERTY_IDENTIFIER As String = "RibbonColorScheme"
#End Region

#Region "Types"
    ''' <summary>
    ''' Plain string tags rather than an enumeration, one for ring set sections and one for blast
    ''' sections.
    ''' </summary>
    Private Const REPORT_SECTION_TYPE_RING_SET As String = "RingSet"
    Private Const REPORT_SECTION_TYPE_BLAST As String = "Blast"
#End Region

#Region "Private Member Variables"
    Private Const MAX_PAGE_ZOOM As Integer = 1000


    ''' <summary>
    ''' The objects a report is built from; each editor instance keeps its own, unlike the shared
    ''' logger below.
    ''' </summary>
    Private m_ringset As RingSet
    Private m_blast As Blast
    Private m_scenario As Scenario
    Private m_report_is_dirty As Boolean
    Private m_report As Report
    ''' <summary>
    ''' Typed on GalleryImageItem, so the builder produces items of that type.
    ''' </summary>
    Private m_gallery_builder As GalleryBuilder2(Of GalleryImageItem)
    Private m_binary_report As BinaryReport

    ''' <summary>
    ''' Shared, so one logger serves every ReportEditor instance, and it must be assigned before any
    ''' instance logs through it or the call fails on Nothing.
    ''' </summary>
    Private Shared m_logger As Serilog.ILogger

    Private m_style As Theme.SupportedStyle
#End Region

    Private m_double_buffering_enabled As Boolean
    Private m_pre_load As Boolean

    ''' <summary>
    ''' Win32 call that copies an enhanced metafile's bytes into lpbBuffer and returns the count
    ''' written, or zero on failure. Passing Nothing for the buffer returns the size needed, so
    ''' callers usually call once for the size and again with a buffer of that length. EntryPoint
    ''' names the export explicitly, so the managed name need not match it.
    ''' </summary>
    <DllImport("gdi32", EntryPoint:="GetEnhMetaFileBits")>
    Private Shared Function GetEnhMetaFileBits(hemf As IntPtr, cbBuffer As UInteger, lpbBuffer As Byte()) As UInteger
    End Function
End Class
