' Lets the user pick a gzip-compressed project file, loads it into a separate Project, shows its
' scenarios in a selection tree and adds the chosen ones to the active project. Browsing sets
' mFileLoc, mProject and the tree. OK then calls Import, which needs a loaded project and at least
' one selected scenario, and the form closes only when Import succeeds. A failed load shows an
' error and leaves mProject Nothing, so OK cannot import from it.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports calmeZo.Aegis.Base.Exceptions
Imports calmeZo.GlobalResources.Localizable
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities.Serialization.Binary

Public Class ImportScenario
    Inherits Aegis.ChildFormSuperClass



    ''' <summary>Scenarios of another project file brought into the settings' active project.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        AddHandler MyBase.HelpButtonClicked, AddressOf ImportScenario_HelpButtonClicked
    End Sub

    ''' <summary>
    ''' Path returned by the open dialog; Nothing or empty when the user cancels.
    ''' </summary>
    Private mFileLoc As String

    ''' <summary>
    ''' Project read from mFileLoc; it stays Nothing until a load succeeds, and Import checks for
    ''' that.
    ''' </summary>
    Dim mProject As Project


    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        OpenProjectFileDialog()
    End Sub

    Private Sub OpenProjectFileDialog()
        mFileLoc = ProjectFileDialogs.PromptUserToOpenProject(Me, ActiveProject.Header.Location)
        ' Cancelling the dialog leaves the earlier project and tree as they were.
        If String.IsNullOrEmpty(mFileLoc) Then Exit Sub

        ' Cleared before reading so that a failed load leaves no project from an earlier file to
        ' import.
        mProject = Nothing
        ' The file is decompressed through gzip behind a 4096-byte buffer, and Using closes the
        ' stream chain on every Exit Sub.
        Using s As New BufferedStream(New GZipStream(New FileStream(mFileLoc, FileMode.Open, FileAccess.Read), CompressionMode.Decompress), 4096)
            Try
                mProject = New Project(s)
                'Clean up data after loading project, so as not to overwrite the data being imported.
                If Not mProject Is Nothing Then mProject.ActiveScenario = Nothing
            Catch ex As NewerReleaseOfAegisException
                CustomMessageBox.ShowOk(Me, calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project, String.Format(calmeZo.GlobalResources.Localizable.Common.str_Project_saved_in_newer_version_of_Aegis, ex.ReleaseName), MessageType.Error)
                Exit Sub
            Catch ex As VersionReadNotSupportedException
                CustomMessageBox.ShowOk(Me, calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project, String.Format(calmeZo.GlobalResources.Localizable.Common.str_Unsupported_version, ex.ObjectName, ex.VersionRead), MessageType.Error)
                Exit Sub
            Catch ex As Exception
                MessageBox.Show(String.Format("{0}{1}{2}", My.Resources.UI_Strings.str_There_was_problem_loading_the_project, System.Environment.NewLine, ex.Message), _
                    My.Resources.UI_Strings.str_Error_Loading_Project, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End Try
            ' The path is shown only once the load has succeeded.
            tb_file_name.Text = mFileLoc
        End Using

        Dim myTooltipTxt As String = mFileLoc
        Me.SuperTooltip1.SetSuperTooltip(tb_file_name, New DevComponents.DotNetBar.SuperTooltipInfo("", "", myTooltipTxt, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default, False, False, New Size()))

        'update source tree
        Me.SelectionTree.UpdateTree(Me.mProject)

    End Sub


    Public Function Import() As Boolean
        If mProject Is Nothing Then
            Return False
        Else
            Dim selScens = SelectionTree.GetSelectedScenarios
            ' With no selection this returns False, which OkButton_Click reports as nothing to
            ' import.
            If selScens.Count < 1 Then Return False
            For Each scen In selScens
                ' The suffix is appended to every imported ID, e.g. "Base" with suffix "_imp"
                ' becomes "Base_imp"; an empty suffix keeps the IDs unchanged.
                scen.ID = String.Format("{0}{1}", scen.ID, tb_scenario_suffix.Text)
                ActiveProject.Scenarios.Add(scen)
            Next
            Return True
        End If
    End Function

    Private Sub BrowseButton_NewButtonItem(ByVal sender As Object, ByVal e As EventArgs)
        OpenProjectFileDialog()
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' The form stays open after the warning so the user can select scenarios or browse again.
        If Not Me.Import Then
            MessageBox.Show(My.Resources.UI_Strings.str_No_Scenarios_selected, My.Resources.UI_Strings.str_Nothing_to_Import, _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub

        Else
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.Close()

    End Sub

    Private Sub ImportScenario_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_CONTROL_IMPORT_1)
    End Sub
End Class
