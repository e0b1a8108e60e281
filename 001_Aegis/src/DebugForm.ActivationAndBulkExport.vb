' Syncs the debug form's checkboxes and lollipop button text with viewport and theme settings each
' time the form is activated, and starts two tools. One opens a Datamine form for a picked path.
' The other runs a bulk export: it resets the shared mesh-selection state, starts it through the
' state manager, subscribes get_meshes_for_bulk_export to StateEnded, then hides the form while
' meshes are picked.
Imports UU_CAD.CadRelate
Imports calmeZo.Collections
Imports FeatureType = UU_CAD.FeatureType
Imports UU_CAD.CadExtension
Imports Aegis.DieSuite.IREDESConverter
Imports FlowState = Aegis.ActionManager.FlowState
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Extensions
Imports DevComponents.DotNetBar
Imports Aegis.DebugForm.SBCException
Imports UU_CAD
Imports Aegis.DieSuite

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

#Region "Windows Form Designer generated code "
#End Region

    Private _stateManager As StateManager
    Private viewport As CADViewportControl

    Private Sub DebugForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        backFaceCheckBox.Checked = viewport.ShowBackfaceAsGray
        surfaceCheckBox.Checked = viewport.DrawSurface
        ' The label offers the opposite of the current setting, so it reads "turn off" while holes
        ' are shown.
        If (_global.Theme.LightTableProperties.ShowLightTableHoles) Then
            Button12.Text = My.Resources.TextTurnOffLolliPops
        Else
            Button12.Text = My.Resources.TextTurnOnLolliPops
        End If
    End Sub

    Private Sub RunDatamineForm(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fileName = GetDataminePath()
        ' A cancelled pick (empty name) opens no form.
        If Not String.IsNullOrEmpty(fileName) Then
            HideAndShowNewChild(New DatamineForm(_global, fileName))
        End If
    End Sub

    Private Sub btn_bulk_export_to_ores_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Clearing first keeps meshes from an earlier selection out of this export.
        SelectMeshState.getInstance().SelectionSet.Clear()
        SelectMeshState.getInstance().Message = My.Resources.MsgSelectMeshesForExport
        ' -1: any number of meshes; the pick ends with a click on empty space.
        SelectMeshState.getInstance().DesiredNumberOfMeshes = -1
        _stateManager.BeginEvent(SelectMeshState.getInstance())
        AddHandler _stateManager.StateEnded, AddressOf get_meshes_for_bulk_export

        ' The viewport is enabled and this form hidden so meshes can be picked in the viewport.
        viewport.Enabled = True
        Visible = False
    End Sub

End Class
