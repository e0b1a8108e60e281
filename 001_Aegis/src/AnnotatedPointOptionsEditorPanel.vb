' Edits the display options of points. Setup must run before any handler fires, because both
' handlers write through the stored PointOptions. Setup hands the overridden point style to the
' inner editor panel and binds that panel's colour, label and scale controls directly to the
' style. It then hooks handlers that write the display mode and the chosen icon's XML back into
' the options.
Imports System.Runtime.CompilerServices
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors
Imports Svg
Imports CalteNor

Public Class AnnotatedPointOptionsEditorPanel
    Public ReadOnly Property PointOptions As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub Setup(options As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions)
        _PointOptions = options

        panel_pe.Setup(options.OverriddenPointStyle)

        cb_display.SelectedEnumValue = _PointOptions.PointDisplayMode

        ' The inner style editor is editable only while the display mode is OverrideStyle.
        panel_pe.Enabled = _PointOptions.PointDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions.DisplayMode.OverrideStyle

        ' OnPropertyChanged updates push each control change into the style at once, not on
        ' validation.
        panel_pe.cp_bg.DataBindings.Add(New Binding("SelectedColor", options.OverriddenPointStyle, "BackColor", True, DataSourceUpdateMode.OnPropertyChanged))
        panel_pe.ts_label.DataBindings.Add(New Binding("VisibleOnObject", options.OverriddenPointStyle, "VisibleOnObject", True, DataSourceUpdateMode.OnPropertyChanged))
        panel_pe.SpinEdit1.DataBindings.Add(New Binding("Value", options.OverriddenPointStyle, "Scale", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The handlers are attached after the initial values are set, so filling in the combo box
        ' above does not write back into the options.
        AddHandler cb_display.SelectedValueChanged, AddressOf Display_Changed
        AddHandler panel_pe.ImageComboBoxEdit1.SelectedValueChanged, AddressOf Icon_Changed
    End Sub

    Private Sub Icon_Changed(sender As Object, e As EventArgs)
        ' Picking an icon replaces the style's stored SVG XML with that of the selected image.
        _PointOptions.OverriddenPointStyle.XmlData = panel_pe.SelectedImage.GetXML
    End Sub

    Private Sub Display_Changed(sender As Object, e As EventArgs)
        _PointOptions.PointDisplayMode = cb_display.SelectedEnumValue
        panel_pe.Enabled = _PointOptions.PointDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions.DisplayMode.OverrideStyle
    End Sub
End Class
