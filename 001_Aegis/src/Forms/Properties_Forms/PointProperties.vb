' Edits one point asset in a dialog. The name box and visible switch bind to a view model that
' wraps the point, the token editor rewrites its tag list, and a style panel is set up from its
' report style. OnPropertyChanged pushes each keystroke or toggle straight into the view model.
' Every close runs one handler: it stores the panel's image XML in the style, then applies the
' changes if OK set the flag, and otherwise reverts them. A shared right-click menu copies the
' text of four read-only labels.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Svg

Namespace Forms.Properties_Forms
Partial Public Class PointProperties

    Private ReadOnly point_properties_view_model As PointPropertiesViewModel

    ''' <summary>
    ''' Only OK sets this. The closing handler reads it to choose apply over revert, so Cancel, the
    ''' title-bar close and any other close all end in revert.
    ''' </summary>
    Private yes_to_all As Boolean

    ''' <summary>The properties of one point of the project tree; edits go to the point, taken back unless OK closes.</summary>
    Public Sub New(globalSettings As GlobalSettings, point As calmeZo.Aegis.UI.Assets.PointAsset)
        MyBase.New(globalSettings)
        InitializeComponent()
        point_properties_view_model = New PointPropertiesViewModel(point)
        txtb_name.DataBindings.Add("Text", point_properties_view_model, NameOf(PointPropertiesViewModel.PointName), False, DataSourceUpdateMode.OnPropertyChanged)
        SwitchButtonVisible.DataBindings.Add("Value", point_properties_view_model, NameOf(PointPropertiesViewModel.Visible), False, DataSourceUpdateMode.OnPropertyChanged)
        AnnotatedPointEditorPanel1.Setup(point_properties_view_model.ReportStyle)
        SetupRightClickCopyOnControls()
    End Sub

    Public Sub tags_token_editor_ValidateToken(sender As Object, e As EventArgs) Handles tags_token_editor.Validated, tags_token_editor.RemovingToken

        ' Rebuilt from the editor's current tokens, less any token being removed, each time rather
        ' than patched, so the list always mirrors the editor.
        Dim removing = TryCast(e, RemovingTokenEventArgs)
        point_properties_view_model.DescriptiveTags.Clear()
        point_properties_view_model.DescriptiveTags.AddRange(tags_token_editor.SelectedTokens.Where(Function(t) removing Is Nothing OrElse t IsNot removing.Token).Select(Function(t) t.Value))
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click

        yes_to_all = True
        Close()

    End Sub

    Public Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click

        Close()

    End Sub

    Private Sub PointProperties_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'save the file style
        Me.point_properties_view_model.ReportStyle.XmlData = AnnotatedPointEditorPanel1.SelectedImage.GetXML()

        If Not yes_to_all Then

            ' If the point changed and the user does not confirm, closing is cancelled and nothing
            ' is reverted, so the edits stay open. The style XML written above also stays in the
            ' view model. An unchanged point reverts without asking.
            If Me.point_properties_view_model.PointHasChanged() AndAlso MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_discard, My.Resources.UI_Strings.str_Properties, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then

                e.Cancel = True
                Return

            End If

            Me.point_properties_view_model.Revert()

        Else

            Me.point_properties_view_model.ApplyUnAppliedChanges()
        End If

    End Sub

    Private Sub SetupRightClickCopyOnControls()


        Dim label_controls As New List(Of Control) From
            {
                Me.lbl_source_file,
                Me.lbl_imported,
                lbl_y,
                lbl_x
            }

        label_controls.ForEach(Sub(label)

                                   ' Each label gets the same CopyMenu and mouse-up handler, so
                                   ' adding a label to this list is enough to make it copyable.
                                   ContextMenuBar1.SetContextMenuEx(label, CopyMenu)
                                   AddHandler label.MouseUp, AddressOf LabelMouseUp
                               End Sub)

    End Sub

    Private Sub LabelMouseUp(sender As Object, e As MouseEventArgs)

        If TypeOf sender Is Control Then

            ' The released label's text is kept in the menu item's Tag, so the one shared item
            ' copies whichever label was last released.
            Me.CopyButtonItem.Tag = DirectCast(sender, Control).Text

        End If

    End Sub

    Private Sub CopyButtonItem_Click(sender As Object, e As EventArgs) Handles CopyButtonItem.Click

        Dim btn = TryCast(sender, ButtonItem)
        Dim value As String

        If btn Is Nothing Then

            Return

        End If

        value = TryCast(btn.Tag, String)

        ' Missing or empty text leaves the clipboard untouched, since Clipboard.SetText throws on
        ' a null or empty string.
        If value Is Nothing OrElse String.IsNullOrEmpty(value) Then

            Return

        End If

        Clipboard.SetText(value)

    End Sub

    Private Sub CopyMenu_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub tags_token_editor_RemovingToken(sender As Object, e As RemovingTokenEventArgs)
    End Sub
End Class
End Namespace
