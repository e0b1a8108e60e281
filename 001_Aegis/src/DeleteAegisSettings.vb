' Shows a dialog where the user ticks which kinds of stored settings to remove (machine settings,
' dock window layout, recent-files list, user settings), then deletes the matching files and
' folders after a Yes/No warning. One handler wired to all four checkboxes keeps the OK button in
' step with the selection. Cancel, and a confirmed OK, close the form with a dialog result the
' caller can read. Answering No leaves the dialog open and unchanged.
Imports System.IO
Imports UUBase.Common.files
Imports calmeZo.Aegis.UI

Public Class DeleteAegisSettings

    ''' <summary>Deletes the chosen kinds of the program's saved settings.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The first ticked box found enables OK and returns early, so OK is disabled only when all
    ''' four are unticked; unticking the last ticked box therefore disables it.
    ''' </summary>
    Private Sub ValidataSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles MachineCheckBox.CheckedChanged, UserSettingsCheckBox.CheckedChanged, DockWindowCheckBox.CheckedChanged, MRUCheckBox.CheckedChanged
        Dim checkArr() As CheckBox = {MachineCheckBox, DockWindowCheckBox, MRUCheckBox, UserSettingsCheckBox}

        For i = 0 To checkArr.Length - 1
            If checkArr(i).Checked Then
                Me.okButton.Enabled = True
                Return
            End If
        Next
        Me.okButton.Enabled = False
    End Sub


    Private Sub abortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abortButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        ' Button2 (No) is the default button, so pressing Enter does not confirm the deletion.
        Dim res = MessageBox.Show(Me, My.Resources.UI_Strings.str_Are_you_sure_you_want_to_reset_the, My.Resources.UI_Strings.str_Reset_User_Settings, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        ' With only Yes and No offered, every answer other than No means Yes.
        If res <> Windows.Forms.DialogResult.No Then

            If Me.MachineCheckBox.Checked Then
                If File.Exists(ProjectConstants.LocalMachineSettingsFile) Then
                    File.Delete(ProjectConstants.LocalMachineSettingsFile)
                End If
            End If

            If Me.DockWindowCheckBox.Checked Then
                If File.Exists(ProjectConstants.DockWindowsLayoutFile) Then
                    File.Delete(ProjectConstants.DockWindowsLayoutFile)
                End If
            End If

            ' The recent-files choice removes both the list file and its cache file.
            If Me.MRUCheckBox.Checked Then
                If File.Exists(ProjectConstants.LocalMRUFile) Then
                    File.Delete(ProjectConstants.LocalMRUFile)
                End If

                If (File.Exists(ProjectConstants.LocalMRUCacheFile)) Then
                    File.Delete(ProjectConstants.LocalMRUCacheFile)
                End If
            End If

            ' Besides the settings file, this choice passes the cost model, slot pattern and
            ' report folders, when present, to Paths.DeleteDirectoryContents.
            If Me.UserSettingsCheckBox.Checked Then
                If File.Exists(ProjectConstants.LocalUserSettingsFile) Then
                    File.Delete(ProjectConstants.LocalUserSettingsFile)
                End If

                If Directory.Exists(ProjectConstants.CostModelsPath) Then
                    Paths.DeleteDirectoryContents(ProjectConstants.CostModelsPath, True)
                End If

                If Directory.Exists(ProjectConstants.SlotPatternPath) Then
                    Paths.DeleteDirectoryContents(ProjectConstants.SlotPatternPath, True)
                End If

                If Directory.Exists(ProjectConstants.ReportPath) Then
                    Paths.DeleteDirectoryContents(ProjectConstants.ReportPath, True)
                End If
            End If

            ' OK is set only after every selected deletion has run.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub DeleteAegisSettings_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RESET_SETTINGS)
    End Sub

End Class
