' Declares the controls and private state of a chart options form: check boxes, labels, and custom
' line-style and color picker buttons, plus fields that hold line styles, colors, visibility
' flags, axis bounds and a chart control reference. Declaring the controls WithEvents lets Handles
' clauses bind event handlers to them. Disposal releases the components container first and then
' always hands off to the base form's cleanup.
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports CalteNor
Imports DevComponents.Instrumentation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class HyperbolicChartOptionsForm
    Inherits ChildFormSuperClass

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Four visibility check boxes, each paired by name with one of the a_show_dcs_line,
    ''' a_show_dts_line, a_show_scs_line and a_show_sts_line flags below.
    ''' </summary>
    Friend WithEvents chk_show_dcs As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_dts As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_scs As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_sts As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' These picker buttons are typed as CalteNor custom controls rather than stock DotNetBar
    ''' pickers.
    ''' </summary>
    Friend WithEvents AttenuationCurveLineStylePickerButton As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ReflectionLineStylePickerButton As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX33 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX32 As DevComponents.DotNetBar.LabelX
    Friend WithEvents OriginalReflectionPointSelectedColorPickerButton As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_data_points1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX34 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_bx_tooltip_hyperbola As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_bx_tooltip_reflection As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX

#Region "Fields"

    ''' <summary>
    ''' Line styles are held as LineStyle2 values, one field per plotted element.
    ''' </summary>
    Private a_dcs_line_style As LineStyle2
    Private a_sts_line_style As LineStyle2
    Private a_scs_line_style As LineStyle2
    Private a_dts_line_style As LineStyle2
    Private a_free_face_line_style As LineStyle2
    Private a_borehole_burden_line_style As LineStyle2
    Private a_pattern_burden_line_style As LineStyle2
    Private a_blast_radius_line_style As LineStyle2
    Private a_show_minor_gridlines As Boolean
    Private a_show_dcs_line As Boolean
    Private a_show_dts_line As Boolean
    Private a_show_scs_line As Boolean
    Private a_show_sts_line As Boolean
    Private a_show_legend As Boolean
    ''' <summary>
    ''' Axis bounds are plain Doubles, so nothing in this declaration keeps a_x_min below a_x_max or
    ''' a_y_min below a_y_max.
    ''' </summary>
    Private a_x_min As Double
    Private a_x_max As Double
    Private a_y_min As Double
    Private a_y_max As Double
    Private a_hyperbolic_length_line_style As LineStyle2
    Private a_break_vertex_color As Color
    Private a_last_break_vertex_color As Color
    Private a_last_hyperbola_vertix_color As Color
    ''' <summary>
    ''' At class level, Dim has the same Private access as the neighbouring declarations.
    ''' </summary>
    Dim a_fill_area_under_break_line As Boolean
    Private a_last_length_line_style As LineStyle2
    Private a_show_break_vertices As Boolean
    Private a_attenuation_line_style As LineStyle2
    Private a_reflection_line_style As LineStyle2
    Private a_last_attenuation_line_style As LineStyle2
    Private a_last_reflection_line_style As LineStyle2
    Private a_last_focus_point_color As Color
    Private a_focus_point_color As Color
    Private a_reflection_focus_points_color As Color
    Private a_last_borehole_color As Color
    Private a_borehole_color As Color
    Private a_show_marker_legend As Boolean
    Private a_show_data_legend As Boolean
    Private a_show_focus_point As Boolean
    Private a_show_breaking_area As Boolean
    Private a_show_sts_tab As Boolean
    Private a_show_tooltip_hyperbola As Boolean
    Private a_show_tooltip_reflection As Boolean
    ''' <summary>
    ''' Held as an Integer selector rather than a format string.
    ''' </summary>
    Private a_y_axis_number_format As Integer
    Private a_transparent_legend As Boolean
    ''' <summary>
    ''' A separate horizontal range from a_x_min and a_x_max.
    ''' </summary>
    Private a_reflection_x_min As Double
    Private a_reflection_x_max As Double
    ''' <summary>
    ''' Holds a reference to a DoubleLogChartControl, which starts as Nothing until it is assigned.
    ''' </summary>
    Private a_double_log_chart As DoubleLogChartControl
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that MyBase.Dispose runs even if disposing the container
        ' throws.
        Try
            ' The container is Nothing when the designer added no components. When disposing is
            ' False, the call comes from finalization, so managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
