' Connects a polygon style editor's controls to a view model that wraps the style, so edits in
' each control write straight back into the style, its label and its fill. Setup does all the
' wiring; afterwards the warning image is kept current through the view model's
' WarningDisplayChanged event.
Imports CalteNor
Imports UU_CAD
Imports UUBase.Common


Namespace Controls.PolygonStyle
''' <summary>
''' A control that allows the user to edit a PolygonStyle.
''' </summary>
Public Class PolygonEditorPanel
    ''' <summary>
    ''' Nothing until Setup runs, and the warning handler reads it.
    ''' </summary>
    Private polygon_style_vm As PolygonEditorPanelViewModel

    Public Sub Setup(ByVal style As ObjectStyles.PolygonStyle)
        polygon_style_vm = New PolygonEditorPanelViewModel(style)
        AddHandler polygon_style_vm.WarningDisplayChanged, AddressOf Me.polygon_style_vm_WarningDisplayChanged
        ' The handler runs only on later changes, so the current state is applied once here.
        Me.image_warning.Visible = polygon_style_vm.IsWarningDisplayed
        ' These bindings attach to the Label and Fill objects the style holds at this moment.
        ' OnPropertyChanged pushes each control change into the style immediately.
        Me.txt_label_text.DataBindings.Add("Text", polygon_style_vm.PolygonStyle.Label, "Text", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.preview_rms.DataBindings.Add("PolygonStyle", Me.polygon_style_vm, "PolygonStyle", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.ts_label.DataBindings.Add("SelectedTextStyle", Me.polygon_style_vm.PolygonStyle.Label, "TextStyle", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cp_bg.DataBindings.Add("SelectedColor", Me.polygon_style_vm.PolygonStyle.Fill, "BackgroundColor", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.lspb_outline.DataBindings.Add("SelectedLineStyle", Me.polygon_style_vm.PolygonStyle, "Outline", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cp_hatch_color.DataBindings.Add("SelectedColor", Me.polygon_style_vm.PolygonStyle.Fill, "HatchColor", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cb_hatch_style.DataBindings.Add("SelectedItem", Me.polygon_style_vm.PolygonStyle.Fill, "HatchPattern", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' Runs on each WarningDisplayChanged raised by the view model.
    ''' </summary>
    Private Sub polygon_style_vm_WarningDisplayChanged()
        Me.image_warning.Visible = polygon_style_vm.IsWarningDisplayed
    End Sub
End Class
End Namespace
