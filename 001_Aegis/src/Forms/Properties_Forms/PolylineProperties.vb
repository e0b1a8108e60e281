' Shows and edits the properties of one path. The constructor binds the name box and visibility
' switch to a view model, so each keystroke or toggle updates it at once, and fills the read-only
' labels. A flag that only OK sets decides, after the form has closed, whether the view model
' applies its pending changes or reverts them. Four labels share a copy menu: mouse-up stores the
' label's text in the copy item's Tag, and clicking that item puts the text on the clipboard.
Imports DevComponents.DotNetBar
Imports UU_CAD.ExtensionMethods
Imports Aegis.ObjectProperties
Imports System.ComponentModel

Namespace Forms.Properties_Forms
Partial Public Class PolylineProperties

    Private ReadOnly PropertyList As PolylinePropertiesViewModel
    ''' <summary>
    ''' Starts False, so closing by Cancel or the title bar reverts.
    ''' </summary>
    Private blnOKClicked As Boolean = False

    ''' <summary>The properties of one path; edits go to a copy, applied at OK (PolylineProperties_Closing).</summary>
    Public Sub New(globalSettings As GlobalSettings, path As AegisPath)
        MyBase.New(globalSettings)
        InitializeComponent()
        PropertyList = New PolylinePropertiesViewModel(path, False)
        txtb_name.DataBindings.Add("Text", PropertyList, NameOf(PolylinePropertiesViewModel.PolylineName), False, DataSourceUpdateMode.OnPropertyChanged)
        SwitchButtonVisible.DataBindings.Add("Value", PropertyList, NameOf(PolylinePropertiesViewModel.Visible), False, DataSourceUpdateMode.OnPropertyChanged)
        lbl_source_file.Text = PropertyList.SourceFile
        lbl_imported.Text = PropertyList.ImportDate
        AddFieldsToPropertyManager()
        ' FormClosed is raised however the form closes, so every path ends in either apply or
        ' revert.
        AddHandler FormClosed, AddressOf PolylineProperties_Closing
    End Sub

    Public Sub tags_token_editor_ValidateToken(sender As Object, e As EventArgs) Handles tags_token_editor.Validated, tags_token_editor.RemovingToken
        Dim removing = TryCast(e, DevComponents.DotNetBar.Controls.RemovingTokenEventArgs)
        PropertyList.DescriptiveTags.Clear()
        ' The token being removed is left out by reference; on Validated, removing is Nothing and
        ' all tokens are kept. With tags a, b, c and b removed, the list becomes a, c.
        PropertyList.DescriptiveTags.AddRange(tags_token_editor.SelectedTokens.Where(Function(t) removing Is Nothing OrElse t IsNot removing.Token).Select(Function(t) t.Value))
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        blnOKClicked = True

        Me.Close()
    End Sub

    Public Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub PolylineProperties_Closing(sender As Object, e As EventArgs)
        If blnOKClicked Then
            PropertyList.ApplyUnAppliedChanges()
        Else
            PropertyList.Revert()
        End If
    End Sub

    Private Sub AddFieldsToPropertyManager()
        Dim pLabelList As New List(Of System.Windows.Forms.Control) From {lbl_source_file, lbl_imported, lbl_length, lbl_points}

        pLabelList.ForEach(
                Sub(label)
                    ContextMenuBar1.SetContextMenuEx(label, Me.CopyMenu)

                    AddHandler label.MouseUp,
                               AddressOf Me.CopyMenuMouseUp
                End Sub)
    End Sub

    Private Sub CopyMenuMouseUp(sender As Object,
                                e As System.Windows.Forms.MouseEventArgs)
        Dim c As Control = TryCast(sender, Control)
        If c IsNot Nothing Then
            ' Overwritten on each mouse-up, so the menu copies the most recently clicked label.
            CopyButtonItem.Tag = c.Text
        End If


    End Sub

    Private Sub CopyMenuButtonItemClick(sender As Object, e As EventArgs) Handles _
                CopyButtonItem.Click
        Dim bi As ButtonItem = TryCast(sender, ButtonItem)
        If bi IsNot Nothing Then
            Dim str As String = TryCast(bi.Tag, String)
            ' Empty text is skipped, so the clipboard keeps what it had.
            If str IsNot Nothing _
            AndAlso Not String.IsNullOrEmpty(
                       str) Then
                Clipboard.SetText(str)
            End If
        End If
    End Sub

    Private Sub CancelEventHandler(sender As Object,
                                e As System.ComponentModel.CancelEventArgs)

    End Sub

End Class
End Namespace
