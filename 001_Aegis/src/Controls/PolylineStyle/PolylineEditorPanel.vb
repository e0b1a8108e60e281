' A panel that edits a LineStyle2 through a view model: Setup builds the model, keeps the warning
' image in step with it and binds the line style combo.
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.ObjectStyles.PolylineStyles

Namespace Controls.PolylineStyle
Public Class PolylineEditorPanel

    Private viewModel_ As PolylineEditorPanelViewModel

    Public Sub Setup(ByVal style As LineStyle2)
        viewModel_ = New PolylineEditorPanelViewModel(style)
        AddHandler viewModel_.WarningDisplayChanged, AddressOf ViewModel_WarningDisplayChanged
        image_warning.Visible = viewModel_.IsWarningDisplayed
        ' The view model is updated as soon as the combo's selection changes.
        Me.lineStyleCombo.DataBindings.Add(New Binding("SelectedLineStyle", viewModel_, "SelectedLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub ViewModel_WarningDisplayChanged()
        image_warning.Visible = viewModel_.IsWarningDisplayed
    End Sub
End Class
End Namespace
