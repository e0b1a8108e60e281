' A user control that shows polygon options and lets the user edit them in a modal dialog. Setting
' PolygonOptions refreshes the preview. The Edit button hands a clone to an editor panel, and only
' on OK stores the result and raises PolygonOptionsChanged.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports calmeZo.GlobalResources

Namespace Controls.PolygonStyle
Public Class PolygonOptionsEditor
    Private Sub OnEnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        panel_image.BackColor = If(Enabled, Color.White, Color.LightGray)
    End Sub
    Private Sub OnEditStyle(sender As Object, e As EventArgs) Handles btn_edit.Click
        Dim option_panel As New PolygonOptionsEditorPanel
        ' The panel edits the result of Clone, so choosing Cancel leaves the stored options as
        ' they were.
        option_panel.Setup(_PolygonOptions.Clone)
        If XtraDialog.Show(New XtraDialogArgs(Nothing, Nothing, option_panel, Localizable.Common.str_edit_style, New DialogResult() {DialogResult.OK, DialogResult.Cancel}, 0, DefaultBoolean.Default, MessageBeepSound.None)) = DialogResult.OK Then
            ' Assigns through the property rather than the field so the preview refreshes.
            Me.PolygonOptions = option_panel.PolygonOptions
            RaiseEvent PolygonOptionsChanged()
        End If
    End Sub
    Private _PolygonOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
    Public Property PolygonOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
        Get
            Return _PolygonOptions
        End Get
        Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions)
            _PolygonOptions = value
            With _PolygonOptions
                preview_style.PolygonStyle = .OverriddenPolygonStyle
                ' The style preview shows only in OverrideStyle mode; any other mode shows the
                ' image panel instead.
                Dim is_preview = (.PolygonDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode.OverrideStyle)
                preview_style.Visible = is_preview
                panel_image.Visible = Not is_preview
            End With
        End Set
    End Property
    ''' <summary>
    ''' Raised only after the dialog closes with OK, not when code sets the property.
    ''' </summary>
    Public Event PolygonOptionsChanged()
End Class
End Namespace
