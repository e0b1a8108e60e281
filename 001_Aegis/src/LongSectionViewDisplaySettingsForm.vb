' Edits a ring set's long section view display settings and moves them to and from the shared
' defaults held by GlobalSettings.DefaultObjectSettings. Each button handler does nothing unless
' both _global and the form's settings object are set. Each handler copies values with Load rather
' than swapping object references.
Option Strict On
Imports calmeZo.Aegis.UI

Partial Public Class LongSectionViewDisplaySettingsForm
    Inherits AbstractTreeBasedOptionsForm

#Region "data members"
    ''' <summary>
    ''' Settings object the buttons act on; the handlers in this file load into it or from it but
    ''' never reassign it.
    ''' </summary>
    Private _long_section_view_settings As LongSectionViewDisplaySettings
#End Region

#Region "button click"

    Private Sub btn_save_to_defaults_Click(sender As Object, e As System.EventArgs) Handles btn_save_to_defaults.Click
        If _global IsNot Nothing Then
            If _long_section_view_settings IsNot Nothing Then
                GlobalSettings.DefaultObjectSettings.Ringset.LongSectionViewDisplaySettings.Load(_long_section_view_settings)
            End If
        End If
    End Sub


    Private Sub btn_reset_to_defaults_Click(sender As Object, e As System.EventArgs) Handles btn_reset_to_defaults.Click
        If _global IsNot Nothing Then
            If _long_section_view_settings IsNot Nothing Then
                _long_section_view_settings.Load(GlobalSettings.DefaultObjectSettings.Ringset.LongSectionViewDisplaySettings)
            End If
        End If
    End Sub


    Private Sub btn_delete_default_settings_Click(sender As Object, e As System.EventArgs) Handles btn_delete_default_settings.Click
        If _global IsNot Nothing Then
            If _long_section_view_settings IsNot Nothing Then
                Dim value As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1
                ' Button2 (No) is the default button, so pressing Enter leaves the stored defaults
                ' untouched.
                If MessageBox.Show(Me, value, My.Resources.UI_Strings.str_Delete_Defaults, _
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                             MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' The defaults are first reset to a freshly constructed settings object and
                    ' only then copied into the form, so the form ends up showing the cleared
                    ' defaults.
                    GlobalSettings.DefaultObjectSettings.Ringset.LongSectionViewDisplaySettings.Load(New LongSectionViewDisplaySettings())
                    _long_section_view_settings.Load(GlobalSettings.DefaultObjectSettings.Ringset.LongSectionViewDisplaySettings)
                End If
            End If
        End If
    End Sub


#End Region

End Class
