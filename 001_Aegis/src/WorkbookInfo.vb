' Shows a workbook's file details and lets the user keep rich-text comments on it. SetupBindings
' ties the buttons' visibility and the labels' text to properties of the controller. Edits in the
' comment box are re-raised as CommentsChanged, and Comments returns them as RTF. The copy button
' and a right-click menu on the file-location label both put the workbook path on the clipboard.
' The two mail buttons pass the same path to EmailHelper.GenerateEmail.
Imports System.IO
Imports System.Windows.Forms
Imports calmeZo.Utilities.Enums.Enums
Imports DevComponents.DotNetBar.Controls
Imports DevExpress.Utils.Win

Public Class WorkbookInfo

    Private _workbook As BreakWorkbook
    Private controller As WorkbookInfoController
    Private _fileLocationMenu As ContextMenuStrip


#Region "Event Handlers"

    Public Event CommentsChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Methods"

    ''' <summary>
    ''' Every text change in the comment box is re-raised with this control as sender, so listeners
    ''' never see the inner box, and the original event args are dropped.
    ''' </summary>
    Private Sub OnCommentsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RichTextBoxEx1.TextChanged
        RaiseEvent CommentsChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Each control's bindings are cleared before adding, so calling this again does not add a
    ''' second binding for the same property, which WinForms rejects.
    ''' </summary>
    Public Sub SetupBindings()
        btn_mail_workbook.DataBindings.Clear()
        btn_mail_workbook.DataBindings.Add(New Binding("Visible", controller, "IsVisible", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_copy_file_path.DataBindings.Clear()
        btn_copy_file_path.DataBindings.Add(New Binding("Visible", controller, "IsVisible", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_mail_support.DataBindings.Clear()
        btn_mail_support.DataBindings.Add(New Binding("Visible", controller, "IsVisible", True, DataSourceUpdateMode.OnPropertyChanged))

        lbl_file_location.DataBindings.Clear()
        lbl_file_location.DataBindings.Add(New Binding("Text", controller, "FileLocation", True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_created_on_date.DataBindings.Clear()
        lbl_created_on_date.DataBindings.Add(New Binding("Text", controller, "CreatedOn", True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_created_by_name.DataBindings.Clear()
        lbl_created_by_name.DataBindings.Add(New Binding("Text", controller, "CreatedBy", True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_last_modified_on_date.DataBindings.Clear()
        lbl_last_modified_on_date.DataBindings.Add(New Binding("Text", controller, "LastModified", True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns RTF markup rather than plain text, so formatting survives when the comments are read
    ''' back.
    ''' </summary>
    Public ReadOnly Property Comments As String
        Get
            Return RichTextBoxEx1.Rtf
        End Get
    End Property
#End Region


    Private Sub CopyFilePath(ByVal sender As Object, ByVal e As EventArgs)
        ' A null or empty FullPath copies a placeholder resource string instead, since
        ' Clipboard.SetText rejects empty text.
        My.Computer.Clipboard.SetText(If(String.IsNullOrEmpty(controller.FullPath), My.Resources.UI_Strings.str_No_Path, controller.FullPath))
    End Sub

    Private Sub btn_copy_file_path_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_file_path.Click
        CopyFilePath(Me, Nothing)
    End Sub

    Private Sub lbl_file_location_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lbl_file_location.MouseClick
        ' Show a context menu if the user right clicks on the File Location
        If e.Button = MouseButtons.Right Then
            ' The previous menu is disposed before building a new one, so each right-click leaves
            ' only one menu alive.
            If _fileLocationMenu IsNot Nothing Then _fileLocationMenu.Dispose()
            Dim cm As New ContextMenuStrip
            _fileLocationMenu = cm
            Dim item As ToolStripItem = cm.Items.Add(My.Resources.UI_Strings.str_Copy_Path)
            item.Tag = 1
            AddHandler item.Click, AddressOf CopyFilePath
            ' e.Location is relative to the label, which is the frame Show expects when given that
            ' control.
            cm.Show(lbl_file_location, e.Location)
        End If
    End Sub

#Region "Email Methods"

    ''' <summary>
    ''' The recipient is passed empty, so the user chooses who receives the workbook.
    ''' </summary>
    Private Sub btn_mail_workbook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_mail_workbook.Click

        Dim sEmailAddress As String = ProjectConstants.SupportEmailAddress
        calmeZo.Utilities.Helpers.EmailHelper.GenerateEmail(String.Empty, My.Resources.UI_Strings.str_calmeZo_Aegis_Break_Workbook _
                                                               , String.Empty, controller.FullPath)

    End Sub

    ''' <summary>
    ''' Unlike the workbook mail, this one is addressed to the support address with an issue
    ''' subject.
    ''' </summary>
    Private Sub btn_mail_support_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_mail_support.Click
        calmeZo.Utilities.Helpers.EmailHelper.GenerateEmail(ProjectConstants.SupportEmailAddress, My.Resources.UI_Strings.str_calmeZo_Aegis_Break_Workbook_Issue, String.Empty, controller.FullPath)
    End Sub

#End Region

End Class
