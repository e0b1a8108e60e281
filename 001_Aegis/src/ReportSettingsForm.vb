' Dialog form for editing one ReportSettings object through a single ReportSettingsSection. Its
' buttons copy settings between that object and the global default report settings: save pushes
' the edited values into the defaults, reset pulls the defaults back, and delete replaces the
' defaults with a new ReportSettings and then reloads from them. Explosive icon settings with
' duplicates are never saved as defaults. They also cannot be accepted with OK: closing asks the
' user either to drop the changes or to go back and fix them.
Imports DevComponents.AdvTree, DevComponents.DotNetBar
Imports System.Windows.Forms, System.ComponentModel

Public Class ReportSettingsForm
    Inherits Aegis.AbstractTreeBasedOptionsForm

    Private _reportSettings As ReportSettings

    ''' <summary>The options of a report: remote drilling and explosive icon pages.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As ReportSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        _reportSettings = settings
        ' The same ReportSettings instance goes to the section and into _reportSettings, so the
        ' buttons act on the object the section edits.
        _subSections.Add(New ReportSettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Private Sub btn_save_to_defaults_Click( _
           ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_to_defaults.Click

        ' Without global settings or a settings object, the click does nothing.
        If _global IsNot Nothing AndAlso _reportSettings IsNot Nothing Then
            If _reportSettings.ExplosiveIconSettings.ContainsDuplicates Then
                MessageBox.Show(Me.ParentForm, My.Resources.UI_Strings.str_Cannot_save_settings_with_duplicate1, My.Resources.UI_Strings.str_Error_saving_report_settings, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Copies the edited settings into the global defaults.
                GlobalSettings.DefaultObjectSettings.Reports.ReportSettings.Load(_reportSettings)
            End If
        End If

    End Sub

    Private Sub btn_reset_to_defaults_Click( _
              ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reset_to_defaults.Click
        If _global IsNot Nothing AndAlso _reportSettings IsNot Nothing Then
            ' Loads the edited settings from the global defaults, the reverse of saving.
            _reportSettings.Load(GlobalSettings.DefaultObjectSettings.Reports.ReportSettings)
        End If

    End Sub

    Private Sub btn_delete_default_settings_Click( _
           ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_default_settings.Click

        If _global IsNot Nothing AndAlso _reportSettings IsNot Nothing Then
            Dim message As String
            message = My.Resources.UI_Strings.str_This_will_delete_the_user_specified4
            ' Button2 (No) is the default, so pressing Enter does not delete anything.
            If MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Delete_Defaults, _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                GlobalSettings.DefaultObjectSettings.Reports.ReportSettings.Load(New ReportSettings())
                ' Reloads the edited settings from the cleared defaults, so the form shows what
                ' the defaults now hold.
                _reportSettings.Load(GlobalSettings.DefaultObjectSettings.Reports.ReportSettings)
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim resultOk = (Me.DialogResult = System.Windows.Forms.DialogResult.OK)

        ' Only an OK close is checked; Cancel or other results close without this prompt.
        If resultOk AndAlso _reportSettings.ExplosiveIconSettings.ContainsDuplicates Then

            If MessageBox.Show(ParentForm, My.Resources.UI_Strings.str_Cannot_save_settings_with_duplicate, My.Resources.UI_Strings.str_Error_saving_report_settings, _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' Yes turns the close into a Cancel, so the dialog closes and the caller sees
                ' Cancel instead of OK.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Else
                ' No keeps the form open; Exit Sub skips the base OnClosing, so its Closing event
                ' is not raised.
                e.Cancel = True
                Exit Sub
            End If

        End If

        MyBase.OnClosing(e)
    End Sub

End Class
