''' <summary>
''' Lets the user move plan-view display settings between the form's own settings object and the
''' global ringset defaults, or clear those defaults. Every transfer is a Load call: save copies the
''' form's store into the defaults, reset copies the defaults into the store, and delete first
''' replaces the defaults with a new PlanViewDisplaySettings and then copies them back. Each handler
''' does nothing unless both _global and InitializeStore are set.
''' </summary>
Public Class PlanViewStopeRendererDisplaySettingsForm

    ''' <summary>
    ''' Settings object the three buttons read from and write to; while it is Nothing every button
    ''' does nothing.
    ''' </summary>
    Private InitializeStore As PlanViewDisplaySettings

#Region "     *****   Button Event Handlers    *****"

    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click
        If _global IsNot Nothing Then
            If Me.InitializeStore IsNot Nothing Then
                GlobalSettings.DefaultObjectSettings.Ringset.PlanViewDisplaySettings.Load(Me.InitializeStore)
            End If
        End If
    End Sub

    Private Sub btn_reset_to_defaults_Click(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click
        If _global IsNot Nothing Then
            If Me.InitializeStore IsNot Nothing Then
                Me.InitializeStore.Load(GlobalSettings.DefaultObjectSettings.Ringset.PlanViewDisplaySettings)
            End If
        End If
    End Sub

    Private Sub btn_delete_default_settings_Click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If _global IsNot Nothing Then
            If Me.InitializeStore IsNot Nothing Then

                ' Starts as Yes but is always overwritten by the dialog result below.
                Dim MsgResult As DialogResult = DialogResult.Yes

                Dim Question As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified3


                ' Button2 makes No the default, so pressing Enter alone does not delete the
                ' defaults.
                MsgResult = MessageBox.Show(Me, _
                                            Question, _
                                            My.Resources.UI_Strings.str_Delete_Defaults, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Warning, _
                                            MessageBoxDefaultButton.Button2)


                If MsgResult = DialogResult.Yes Then
                    ' The order matters: the defaults are cleared to a fresh instance's values
                    ' first, then copied into the store, so the form ends up showing the cleared
                    ' defaults.
                    GlobalSettings.DefaultObjectSettings.Ringset.PlanViewDisplaySettings.Load(New PlanViewDisplaySettings)
                    Me.InitializeStore.Load(GlobalSettings.DefaultObjectSettings.Ringset.PlanViewDisplaySettings)
                End If
            End If
        End If
    End Sub

#End Region

End Class
