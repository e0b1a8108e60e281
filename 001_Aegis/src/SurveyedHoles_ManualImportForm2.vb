' Holds the state of a child form that derives from Aegis.ChildFormSuperClass and raises property
' change notifications. The state covers lists of planned and surveyed meshes, drill, source,
' scenario, ring set, level, area and stope names, unit and angle converters, grid background
' styles, a controller, CAD hole colors, and flags for setup, event suppression and activation.
' Dispose releases the component container and then calls the base class.
Imports System.ComponentModel
Imports UUBase.Common.BindingList
Imports UUBase.Common.Math.Units

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SurveyedHoles_ManualImportForm2
    Inherits Aegis.ChildFormSuperClass
    Implements INotifyPropertyChangedNotification, IParentForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'loaded meshes
    Private _summary_planned_meshes As List(Of AegisMesh)
    Private _summary_surveyed_meshes As List(Of AegisMesh)
    Private _all_planned_meshes As List(Of AegisMesh)
    Private _all_surveyed_meshes As List(Of AegisMesh)

    Private _cfg_initialized As Boolean
    Private _ignore_managed_profile_changed_event As Boolean

    Private _drill_name As String
    Private _source_type As String
    Private _source_name As String
    Private _scenario_name As String
    Private _ring_set_name As String
    Private _level_name As String
    Private _area_name As String
    Private _stope_name As String


    Private iBM As UnitConverter
    Private iBMAC As AngleConventionConverter

    Private Const GEODESY_TOLERANCE As Double = 0.0001
    Private Const NEAR_AXIS_Y_TOLERANCE As Double = 10000

    ''' <summary>
    ''' Both events implement the INotifyPropertyChangedNotification interface, so callers can
    ''' subscribe through the interface as well as through the form.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChangedNotification.PropertyChanged
    Public Event PropertyChanging As INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements INotifyPropertyChangedNotification.PropertyChanging

    Private ps_background_summary_mine As DevComponents.DotNetBar.SuperGrid.Style.Background
    Private ps_background_summary_conflict As DevComponents.DotNetBar.SuperGrid.Style.Background
    Private ps_background_summary_other_mine As DevComponents.DotNetBar.SuperGrid.Style.Background
    Private ps_background_summary_other_conflict As DevComponents.DotNetBar.SuperGrid.Style.Background

    Private _controller As SurveyedHoles_ManualImport_Controller

    ''' <summary>
    ''' Each public name string is declared beside the private Color field with the matching name.
    ''' </summary>
    Public Const CAD_PLANNED_HOLE_COLOR_PI As String = "CADPlannedHoleColor"
    Private _cad_planned_hole_color As Color

    Public Const CAD_SURVEYED_HOLE_COLOR_PI As String = "CADSurveyedHoleColor"
    Private _cad_surveyed_hole_color As Color


    Private _is_activated As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True.
            ' It is skipped when the container is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
