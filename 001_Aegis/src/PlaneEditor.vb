' Dialog for editing one plane through a controller: four numeric inputs and an equation label are
' data-bound to it, so typed values reach the controller directly. Apply and OK push the edits
' into the active project's plane collection through RebuildPlane. Any other close restores the
' plane, unless the user declines to discard changes. On every close that goes ahead, metadata is
' updated if the plane changed.
Imports UU.CAD.Utilities
Imports Newtonsoft.Json.Linq
Imports UU.CAD.Utilities.SketchHelper

Public Class PlaneEditor
#Region "Private Properties"
    ''' <summary>
    ''' Owns the edit state for the plane passed to the constructor; every button and the closing
    ''' handler act through it.
    ''' </summary>
    Private oPlaneEditorController As PlaneEditorController
    Private oViewportControl As UU_CAD.CADViewportControl
#End Region

#Region "Constructor"
    ''' <summary>Edits the equation of one plane: the four inputs are the controller's normal and offset.</summary>
    Public Sub New(globalSettings As GlobalSettings, plane As AegisPlane, viewport As UU_CAD.CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        oViewportControl = viewport
        oPlaneEditorController = New PlaneEditorController(plane)
        ' OnPropertyChanged writes each input to the controller as its value changes, not only
        ' when the control validates.
        di_x.DataBindings.Add("Value", oPlaneEditorController, NameOf(PlaneEditorController.X), True, DataSourceUpdateMode.OnPropertyChanged)
        di_y.DataBindings.Add("Value", oPlaneEditorController, NameOf(PlaneEditorController.Y), True, DataSourceUpdateMode.OnPropertyChanged)
        di_z.DataBindings.Add("Value", oPlaneEditorController, NameOf(PlaneEditorController.Z), True, DataSourceUpdateMode.OnPropertyChanged)
        di_d.DataBindings.Add("Value", oPlaneEditorController, NameOf(PlaneEditorController.d), True, DataSourceUpdateMode.OnPropertyChanged)
        lbl_eqn.DataBindings.Add("Text", oPlaneEditorController, NameOf(PlaneEditorController.Equation))
    End Sub
#End Region

#Region "Control Events"

    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' Set before Close so FormClosing sees OK and skips the restore step.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        oPlaneEditorController.RebuildPlane(ActiveProject.CADPlanes)
        Close()
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub btn_apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_apply.Click
        ' Applies without closing; a later Cancel still goes through FormClosing, which may
        ' restore the plane.
        oPlaneEditorController.RebuildPlane(ActiveProject.CADPlanes)
    End Sub

#End Region

#Region "Private Methods"

#End Region

#Region "Events methods"

    Private Sub PlaneEditor_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_PLANE_EDITOR_WINDOW)
    End Sub
    Private Sub PlaneEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            'do nothing
        Else
            ' Cancel, the title-bar close and any other non-OK result land here; declining the
            ' prompt keeps the dialog open with its edits intact.
            If oPlaneEditorController.PlaneHasChanged Then
                If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_discard, My.Resources.UI_Strings.str_Plane_Editor_Discard_Changes, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.OK Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Reached when nothing changed or the user confirmed the discard.
            oPlaneEditorController.RestorePlane(ActiveProject.CADPlanes)
        End If

        ' Runs after OK and after a confirmed discard, checking the flag after any restore.
        If oPlaneEditorController.PlaneHasChanged Then
            oPlaneEditorController.UpdateMetaData()
        End If

    End Sub
    Private Sub PlaneEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A viewport of Nothing is allowed and simply skipped.
        If oViewportControl IsNot Nothing Then oViewportControl.Enabled = True
    End Sub

#End Region
End Class
