Namespace Controls.PolygonStyle
''' <summary>
''' The polygon options' editor that PolygonOptionsEditor opens (as PolylineOptionsEditorPanel is
''' the polylines'): how polygons are drawn (the display mode) and, in override mode, the style
''' they are drawn with.
''' </summary>
Public Class PolygonOptionsEditorPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lbl_display As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_display As CalteNor.EnumerationComboBox
    Friend WithEvents panel_pe As PolygonEditorPanel

    Private _polygonOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions

    Public Sub New()
        lbl_display = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_display", .Text = My.Resources.UI_Strings.str_Display, .Dock = DockStyle.Top, .Height = 23}
        cb_display = New CalteNor.EnumerationComboBox() With {.Name = "cb_display", .Dock = DockStyle.Top, .DrawMode = DrawMode.OwnerDrawFixed,
            .DropDownStyle = ComboBoxStyle.DropDownList, .ExcludedEnums = Nothing, .DisplayMember = "Key"}
        panel_pe = New PolygonEditorPanel() With {.Name = "panel_pe", .Dock = DockStyle.Fill}
        Controls.Add(panel_pe)
        Controls.Add(cb_display)
        Controls.Add(lbl_display)
        Name = "PolygonOptionsEditorPanel"
        Size = New Size(360, 420)
    End Sub

    Public ReadOnly Property PolygonOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
        Get
            Return _polygonOptions
        End Get
    End Property

    ''' <summary>
    ''' Edits the given options object in place; options must not be Nothing.
    ''' </summary>
    Sub Setup(ByVal options As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions)
        _polygonOptions = options
        panel_pe.Setup(options.OverriddenPolygonStyle)
        cb_display.SelectedEnumValue = PolygonOptions.PolygonDisplayMode
        panel_pe.Enabled = PolygonOptions.PolygonDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode.OverrideStyle

        ' Attached only after the initial selection is loaded, so filling the drop-down never
        ' writes back to the settings.
        AddHandler cb_display.SelectedValueChanged, AddressOf Me_SelectedValueChanged
    End Sub

    Private Sub Me_SelectedValueChanged(sender As Object, e As EventArgs)
        PolygonOptions.PolygonDisplayMode = cb_display.SelectedEnumValue

        ' The style editor is usable only in override mode.
        panel_pe.Enabled = PolygonOptions.PolygonDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode.OverrideStyle
    End Sub

End Class
End Namespace
