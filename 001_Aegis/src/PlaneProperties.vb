' A dialog that edits one plane's name, comments, visibility, transparency, colour and tags
' through a view model bound to its controls. The constructor disables the given viewport while
' the dialog is open, and the FormClosed handler enables it again. OK sets a flag before closing
' so the FormClosing handler keeps the edits. Any other close, when the plane has changed, asks
' whether to discard, then either calls RestorePlane with the active project's planes or cancels
' the close.
Imports DevComponents.DotNetBar
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports UU_CAD
Public Class PlaneProperties : Inherits ChildFormSuperClass
    'handle cancel and ok button click
    Private _is_accepted As Boolean

    Private _actp As CADViewportControl

    Private _PropertyViewModel As PlanePropertyViewModel

    ''' <summary>The properties of one plane; the viewport stays disabled while the window is open.</summary>
    Public Sub New(globalSettings As GlobalSettings, plane As AegisPlane, title As String, viewport As CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        Me.Text = title
        _actp = viewport
        _PropertyViewModel = New PlanePropertyViewModel(plane)
        bind_controls()
        ' The viewport may be Nothing, in which case nothing is disabled or later re-enabled.
        If _actp IsNot Nothing Then _actp.Enabled = False
        AddHandler FormClosing, AddressOf PlaneProperties_FormClosing
        AddHandler FormClosed, AddressOf ElementProperties_Closing
        AddHandler HelpButtonClicked, AddressOf plane_properties_help_requested
    End Sub

    ' handle the bindings of controls to the V/M
    Private Sub bind_controls()
#Region "object info tab bindings"
        ' Bindings are cleared before each Add because WinForms rejects a second binding to the
        ' same control property; OnPropertyChanged pushes every edit into the view model at once.
        txtb_plane_name.DataBindings.Clear()
        txtb_plane_name.DataBindings.Add("Text", _PropertyViewModel, "Name", True, DataSourceUpdateMode.OnPropertyChanged)
        rtb_comments.DataBindings.Clear()
        rtb_comments.DataBindings.Add("Rtf", _PropertyViewModel, NameOf(PlanePropertyViewModel.Comments), True, DataSourceUpdateMode.OnPropertyChanged)
#End Region
#Region "mesh tab bindings"
        SwitchButton_Visible.DataBindings.Clear()
        SwitchButton_Visible.DataBindings.Add("Value", _PropertyViewModel, NameOf(PlanePropertyViewModel.PlaneVisible), True, DataSourceUpdateMode.OnPropertyChanged)
        SwitchButton_Transparent.DataBindings.Clear()
        SwitchButton_Transparent.DataBindings.Add("Value", _PropertyViewModel, NameOf(PlanePropertyViewModel.PlaneTransparent), True, DataSourceUpdateMode.OnPropertyChanged)
        colorP_meshColor.DataBindings.Clear()
        colorP_meshColor.DataBindings.Add("Color", _PropertyViewModel, NameOf(PlanePropertyViewModel.PlaneDesignColor), True, DataSourceUpdateMode.OnPropertyChanged)
#End Region
    End Sub
    Public Sub tags_token_editor_ValidateToken(ByVal sender As Object, ByVal e As EventArgs) Handles tags_token_editor.Validated, tags_token_editor.RemovingToken
        ' RemovingToken fires while the token is still in SelectedTokens, so it is filtered out;
        ' on Validated the cast gives Nothing and every token is kept. Example: tokens A and B
        ' with B being removed leaves the tags as just A.
        Dim removing = TryCast(e, DevComponents.DotNetBar.Controls.RemovingTokenEventArgs)
        _PropertyViewModel.DescriptiveTags.Clear()
        _PropertyViewModel.DescriptiveTags.AddRange(tags_token_editor.SelectedTokens.Where(Function(t) removing Is Nothing OrElse t IsNot removing.Token).Select(Function(t) t.Value))
    End Sub
    Public Sub cancelbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
    Public Sub okbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click
        Me._is_accepted = True
        Me.Close()
    End Sub
    Private Sub PlaneProperties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Unchanged planes are restored without asking; changed ones only if the user confirms.
        If Not _is_accepted Then
            'if the user hit cancel, then reset the plane unless the user wants to keep editing
            If Not _PropertyViewModel.PlaneHasChanged() OrElse MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_discard,
                                                                               My.Resources.UI_Strings.str_Plane_Properties_Discard_Changes,
                                                                               MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                _PropertyViewModel.RestorePlane(_global.ActiveProject.CADPlanes)
            Else
                ' Cancelling the close keeps the dialog open for further editing.
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' FormClosed fires only when a close was not cancelled, so the viewport stays disabled while
    ''' editing continues.
    ''' </summary>
    Private Sub ElementProperties_Closing(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not _actp Is Nothing Then
            _actp.Enabled = True
        End If
    End Sub
    Private Sub plane_properties_help_requested(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_PLANE_PROPERTIES)
    End Sub
End Class
