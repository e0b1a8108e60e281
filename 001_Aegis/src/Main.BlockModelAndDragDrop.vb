' Main-form handlers for block-model tools, break-cavity display, grade-field display and file
' drag and drop. Dragged files are screened in the DragEnter handler using the extension helpers,
' then the DragDrop handler opens a dropped project file and sends mesh files, sorted by
' GetFilesByType, to the wireframe import form. Break-cavity and grade-field toolbar buttons are
' enabled or disabled by the BreakMesh and ShowBlockModelAsGradeField setters, which also raise
' PropertyChanged. The white-value slider and ProjectScalarWhite convert in both directions
' between a 0–100 slider position and a field value on a logarithmic scale.
Imports Aegis.DataGridUtilities
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.ExtensionMethods
Imports System.ComponentModel
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Text.RegularExpressions
Imports CalteNor
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "STATE MACHINE"

#End Region

#Region "HEAT MAP"

    'The HeatMapScale that will be used to control the FieldControl scale
    Private _GradeScale As HeatMapScale

#End Region

    ''' <summary>
    ''' Scenario read by CheckBlastSequence for its blast list and blast count.
    ''' </summary>
    Private myScenario As Scenario

    ''' <summary>
    ''' Block model whose child entry count decides whether turning on the grade field needs a
    ''' confirmation.
    ''' </summary>
    Private myBlockModel As BlockModel

#Region "Block Model Properties"

    Private Sub wireframeBlockModelButton_Click(sender As Object, e As EventArgs) Handles wireframeBlockModelButton.Click
        ' Wireframing needs an active legend, so without one a warning is shown and no form opens.
        If myGlobalSettings.ActiveProject.Legend IsNot Nothing Then
            ShowChildForm(New WireframeBlockModel(myGlobalSettings))
        Else
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Plese_Select_Legend_First, My.Resources.UI_Strings.str_Cannot_Wireframe, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Both the evaluation button and the isosurface button open the isosurface workflow for the
    ''' active scenario.
    ''' </summary>
    Private Sub BlockModelEvaluationButton_Click(sender As Object, e As EventArgs) Handles BlockModelEvaluationButton.Click, BMEIsosurfaceButton.Click
        ShowChildForm(BMEWorkflowForm.CreateIsosurafceWorkflow(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario))
    End Sub

    Private Sub BMESplitMeshButton_Click(sender As Object, e As EventArgs) Handles BMESplitMeshButton.Click
        ShowChildForm(BMEWorkflowForm.CreateSplitMeshWorkflow(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario))
    End Sub

    Private Sub BMEConnectRingsButton_Click(sender As Object, e As EventArgs) Handles BMEConnectRingsButton.Click
        ShowChildForm(BMEWorkflowForm.CreateConnectRingOutlinesWorkflow(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario))
    End Sub

    Private Sub ClearLegend_Click(sender As Object, e As EventArgs) Handles ClearSelectedLegendButton.Click
        ' Clears the legend, which the wireframe button then requires to be chosen again.
        ActiveLegend = Nothing
    End Sub

#End Region

#Region "Drag and Drop"

    ' A drop is accepted when its files are project or wireframe files.
    Private blastMesh_importedExtensions As List(Of String) = ProjectConstants.Mesh_ValidMeshExtensions.Concat({ProjectConstants.ProjectFileExtension}).ToList()

    ''' <summary>
    ''' Sets the drag effect to Link to accept the drop, or None to refuse it.
    ''' </summary>
    Private Sub CheckforCivilProject(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        Dim files As String() = Nothing
        Dim allowed As Boolean = False

        ' Only file-list drags are considered, so any other data is refused here.
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.None
            Return
        End If

        files = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' A single dropped file must have a mesh or project extension; an empty file list is
        ' refused.
        allowed = AllFilesMatchExtensions(files, blastMesh_importedExtensions)

        ' With several files the extension result is replaced: the drop is accepted only when none
        ' of them is a project file, so one project file can be dropped only on its own.
        If files.Length > 1 Then
            allowed = CountFilesWithExtension(files, ProjectConstants.ProjectFileExtension) = 0
        End If
        e.Effect = If(allowed, DragDropEffects.Link, DragDropEffects.None)
    End Sub

    ''' <summary>
    ''' Project files are opened in drop order and mesh files are gathered for one import form at
    ''' the end.
    ''' </summary>
    Private Sub ProcessCivilProjectData(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return

        Dim files = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim meshFiles As New List(Of String)

        For Each fileName In files
            ' The extension is lowercased, so the Contains test below matches only if the mesh
            ' extension list holds lowercase entries.
            Dim extension = Path.GetExtension(fileName).ToLower()
            If String.Compare(extension, ProjectConstants.ProjectFileExtension, True) = 0 Then
                ' Unsaved changes are handled before a project loads; choosing Cancel ends the
                ' whole drop, so the meshes dropped with it are not imported either.
                If HandlePendingChangesOnProjectExit(My.Resources.UI_Strings.str_Open_Existing_Project_Save_Current, My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to) = DialogResult.Cancel Then
                    Return
                End If
                HandleLoadProjectFile(fileName)
            End If
            If ProjectConstants.Mesh_ValidMeshExtensions.Contains(extension) Then
                meshFiles.Add(fileName)
            End If
        Next

        Dim filesByType = GetFilesByType(meshFiles)
        ' Nothing comes back when no mesh files were collected, so the drop ends without opening a
        ' form.
        If filesByType Is Nothing Then Return

        ' Only the mesh group is imported; files sorted into the strings group are not used here.
        Dim meshes = filesByType(My.Resources.UI_Strings.str_mesh)
        If meshes.Count > 0 Then
            ShowChildForm(New ImportWireframes(myGlobalSettings, CadViewport, meshes))
        End If
    End Sub

    ''' <summary>
    ''' Sorts file names into a mesh group and a strings group by extension; returns Nothing for a
    ''' null or empty list, otherwise a dictionary that always holds both keys, even if a list is
    ''' empty.
    ''' </summary>
    Private Function GetFilesByType(files As List(Of String)) As Dictionary(Of String, List(Of String))
        Dim result As Dictionary(Of String, List(Of String))

        If files Is Nothing OrElse files.Count = 0 Then
            result = Nothing
        Else
            Dim meshExtensions = ProjectConstants.Mesh_ValidMeshExtensions
            ' The Datamine extension is taken out of the extension list so that those files are
            ' sorted only by the name test below.
            meshExtensions.Remove(ProjectConstants.Mesh_DatamineFileExtension)

            Dim filesByType As New Dictionary(Of String, List(Of String))
            filesByType(My.Resources.UI_Strings.str_mesh) = New List(Of String)
            filesByType(My.Resources.UI_Strings.str_strings) = New List(Of String)

            For Each fileName In files
                Dim extension = Path.GetExtension(fileName).ToLower()
                ' A file with the Datamine extension goes to the mesh group when its name matches
                ' the pattern, otherwise to the strings group.
                If String.Compare(ProjectConstants.Mesh_DatamineFileExtension, extension, True) = 0 Then
                    If Regex.IsMatch(fileName, "") Then
                        filesByType(My.Resources.UI_Strings.str_mesh).Add(fileName)
                    Else
                        filesByType(My.Resources.UI_Strings.str_strings).Add(fileName)
                    End If
                ElseIf meshExtensions.Contains(extension) Then
                    filesByType(My.Resources.UI_Strings.str_mesh).Add(fileName)
                End If
            Next

            result = filesByType
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns False for an empty array and otherwise stops at the first file with no matching
    ''' extension.
    ''' </summary>
    Private Function AllFilesMatchExtensions(files As String(), extensions As List(Of String)) As Boolean
        If files.Length = 0 Then Return False

        For Each fileName In files
            If Not FileMatchesExtensions(fileName, extensions) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Counts files whose extension matches, ignoring case.
    ''' </summary>
    Private Function CountFilesWithExtension(files As String(), extension As String) As Integer
        If files.Length = 0 Then Return 0

        Dim count = 0
        For Each fileName In files
            If HasExtension(fileName, extension) Then
                count += 1
            End If
        Next

        Return count
    End Function

    ''' <summary>
    ''' True as soon as any listed extension matches the file's extension.
    ''' </summary>
    Private Function FileMatchesExtensions(fileName As String, extensions As List(Of String)) As Boolean
        For Each extension In extensions
            If HasExtension(fileName, extension) Then Return True
        Next

        Return False
    End Function

    Private Function HasExtension(fileName As String, extension As String) As Boolean
        ' Path.GetExtension returns the extension with its leading dot, so the extension passed in
        ' must include the dot to match; the compare ignores case.
        Return String.Compare(Path.GetExtension(fileName), extension, True) = 0
    End Function

#End Region

#Region "Blast Sequence"

    ''' <summary>
    ''' Warns when earlier blasts have no break mesh or later blasts already have one. With four
    ''' blasts and index 2 selected, blasts 0 and 1 are checked for a missing mesh and blast 3 for
    ''' an existing one.
    ''' </summary>
    Private Sub CheckBlastSequence(selectedBlast As Blast)
        ' The charge list is refreshed before the count is read, and with a single blast there is
        ' no sequence to check.
        ScenarioExtensions.UpdateBlastsChargeList(myScenario)
        If ScenarioExtensions.GetBlastCount(myScenario) = 1 Then Return

        Dim previousBlasts As New List(Of String)
        For index = 0 To selectedBlast.Index - 1
            Dim previousBlast = myScenario.Blasts(index)
            If previousBlast.BreakMesh Is Nothing Then
                previousBlasts.Add(String.Format("", previousBlast.Id))
            End If
        Next

        Dim subsequentBlasts As New List(Of String)
        For index = selectedBlast.Index + 1 To ScenarioExtensions.GetBlastCount(myScenario) - 1
            Dim nextBlast = myScenario.Blasts(index)
            If nextBlast.BreakMesh IsNot Nothing Then
                subsequentBlasts.Add(String.Format("", nextBlast.Id))
            End If
        Next

        ' Only whether each builder is Nothing decides which notification appears; the
        ' notifications show fixed resource text.
        Dim previousMessage As StringBuilder = Nothing
        If previousBlasts.Count > 0 Then
            previousMessage = New StringBuilder()
            previousMessage.AppendLine(My.Resources.UI_Strings.str_There_are_blasts_prior_to_this_one_that)
            previousMessage.AppendLine().AppendLine()
            previousMessage.AppendLine(My.Resources.UI_Strings.str_The_previous_blasts_are)
            For Each line In previousBlasts
                previousMessage.AppendLine(line)
            Next
        End If

        Dim subsequentMessage As StringBuilder = Nothing
        If subsequentBlasts.Count > 0 Then
            subsequentMessage = New StringBuilder()
            subsequentMessage.AppendLine(My.Resources.UI_Strings.str_There_are_blasts_after_this_one_that)
            subsequentMessage.AppendLine().AppendLine()
            subsequentMessage.AppendLine(My.Resources.UI_Strings.str_The_subsequent_blasts_are)
            For Each line In subsequentBlasts
                subsequentMessage.AppendLine(line)
            Next
        End If

        Dim duration = 10000
        ' When problems exist on both sides, one combined notification is shown and the
        ' single-side checks below are skipped.
        If previousMessage IsNot Nothing AndAlso subsequentMessage IsNot Nothing Then
            Dim notificationFont = New Font("", 8.0F)
            CalteNor.Notification.NotificationManager.AutoHideFaddingNotification(My.Resources.UI_Strings.str_Aegis_Blasts, My.Resources.UI_Strings.str_There_are_blasts_before_this_blast, notificationFont, ContentAlignment.TopLeft, Color.Red, duration, Me)
            Return
        End If

        If previousMessage IsNot Nothing Then
            Dim notificationFont = New Font("", 8.0F)
            CalteNor.Notification.NotificationManager.AutoHideFaddingNotification(My.Resources.UI_Strings.str_Aegis_Blast, My.Resources.UI_Strings.str_There_are_blasts_before_this_blast1, notificationFont, ContentAlignment.TopLeft, Color.Red, duration, Me)
            Return
        End If

        ' No notification is shown when neither side has a problem.
        If subsequentMessage Is Nothing Then Return

        Dim subsequentFont = New Font("", 8.0F)
        CalteNor.Notification.NotificationManager.AutoHideFaddingNotification(My.Resources.UI_Strings.str_Aegis_Blast, My.Resources.UI_Strings.str_There_are_blasts_after_this_that, subsequentFont, ContentAlignment.TopLeft, Color.Red, duration, Me)
    End Sub

#End Region

#Region "Break Cavity"

    Private Sub isoValueMenuItem_Click(sender As Object, e As EventArgs) Handles isoValueMenuItem.Click
        ShowChildForm(New MeshFieldForm2(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast, CadViewport, StateManager))
    End Sub

    Private Sub bestFitMenuItem_Click(sender As Object, e As EventArgs) Handles bestFitMenuItem.Click
        ShowChildForm(New BestFitForm2(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast, CadViewport, StateManager))
    End Sub

    Private Sub dilutionButton_Click(sender As Object, e As EventArgs) Handles dilutionButton.Click
        ' Dilution needs an active blast with a break mesh; otherwise the click does nothing.
        If myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast Is Nothing Then Return
        If myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.BreakMesh Is Nothing Then Return

        ShowChildForm(New BlastDilutionForm(myGlobalSettings, myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast))
    End Sub

    Private Sub deleteBreakCavityButton_Click(sender As Object, e As EventArgs) Handles deleteBreakCavityButton.Click
        If myGlobalSettings.ActiveProject.ActiveScenario Is Nothing Then Return
        If myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast Is Nothing Then Return

        Dim message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the7
        ' Button2 makes No the default, so pressing Enter keeps the break cavity.
        If MessageBox.Show(Me, String.Format(message, myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.Id), My.Resources.UI_Strings.str_Aegis_Delete_Break_Cavity, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Return
        End If

        ' Clearing the mesh is saved at once.
        myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.BreakMesh = Nothing
        Save()
    End Sub

    Private _breakCavityMesh As CADMesh

    ''' <summary>
    '''     The break cavity mesh displayed on the viewport
    ''' </summary>
    Public Property BreakMesh As CADMesh
        Get
            Return _breakCavityMesh
        End Get
        Set(value As CADMesh)
            ' Setting the same instance again returns early, so buttons are not reset and no
            ' change event is raised.
            If _breakCavityMesh Is value Then
                Exit Property
            End If

            _breakCavityMesh = value

            ' The delete, transparency and dilution buttons are enabled only while a mesh is
            ' shown.
            SetToolbarButtonState(deleteBreakCavityButton, _breakCavityMesh IsNot Nothing, False)
            SetToolbarButtonState(transparentBreakCavityButton, _breakCavityMesh IsNot Nothing, True)
            SetToolbarButtonState(dilutionButton, _breakCavityMesh IsNot Nothing, True)
            If _breakCavityMesh IsNot Nothing Then

                ' The transparency button shows as checked whenever the mesh colour is not fully
                ' opaque (alpha other than 255).
                transparentBreakCavityButton.Checked = Not (_breakCavityMesh.Color.A = 255)
            Else
                transparentBreakCavityButton.Checked = False

            End If

            ' Listeners must match the name "BreakCavityMesh", not the property's own name.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BreakCavityMesh"))
        End Set
    End Property

    Private Sub transparentBreakCavityButton_Click(sender As Object, e As EventArgs) Handles transparentBreakCavityButton.Click
        ' Relies on the active blast having a break mesh; the button is enabled only while a mesh
        ' is displayed.
        Dim currentColor = myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.BreakMesh.Color
        ' Only alpha changes, 128 when transparent and 255 when opaque, and the RGB channels are
        ' kept.
        myGlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.BreakMesh.Color = If(transparentBreakCavityButton.Checked, Color.FromArgb(128, currentColor.R, currentColor.G, currentColor.B), Color.FromArgb(255, currentColor.R, currentColor.G, currentColor.B))
    End Sub

#End Region

#Region "Show Project Properties"

    Public Property ShowBlockModelAsGradeField As Boolean
        Get
            Return _showBlockModelAsGradeField
        End Get
        Set(value As Boolean)
            ' An unchanged value returns early, so buttons are not reset and no event is raised.
            If value = _showBlockModelAsGradeField Then
                Return
            End If

            ' Turning the grade field on with no project field while the block model has child
            ' entries asks for confirmation; on Cancel the button is unchecked and the value stays
            ' unchanged.
            If value = True And myGlobalSettings.ActiveProject.Field Is Nothing AndAlso
                myBlockModel IsNot Nothing AndAlso
                myBlockModel.ChildEntryCount > 0 Then
                Dim Msg = String.Format(My.Resources.UI_Strings.str_The_Block_Model_Contains_Child, Environment.NewLine)
                If MessageBox.Show(Me, Msg, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then
                    showGradeFieldButton.Checked = False
                    Return
                End If
            End If

            _showBlockModelAsGradeField = value

            showGradeFieldButton.Checked = _showBlockModelAsGradeField
            SetToolbarButtonState(showGradeFieldButton, _showBlockModelAsGradeField, False)

            ' The white slider, the mesh grade-field button and the project-field button are
            ' enabled only in grade-field mode, and the opacity slider only outside it.
            SetToolbarButtonState(projectFieldWhiteSlider, _showBlockModelAsGradeField, False)
            SetToolbarButtonState(meshGradeFieldButton, _showBlockModelAsGradeField, False)
            SetToolbarButtonState(blockModelOpacitySlider, Not _showBlockModelAsGradeField, False)
            SetToolbarButtonState(showProjectFieldButton, _showBlockModelAsGradeField, False)

            'Allows others to be notified of property changes in this control
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SHOW_BLOCK_MODEL_AS_GRADE_FIELD_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Private Sub showProjectFieldButton_Click(sender As Object, e As EventArgs) Handles showGradeFieldButton.Click, showProjectFieldButton.Click
        ' Both buttons read the grade-field button's checked state, so the project-field button
        ' sets the property from that state, not from its own.
        ShowBlockModelAsGradeField = showGradeFieldButton.Checked

    End Sub

    Private Sub projectFieldWhiteSlider_ValueChanged(sender As Object, e As EventArgs) Handles projectFieldWhiteSlider.ValueChanged
        If myGlobalSettings.ActiveProject.Field Is Nothing Then Exit Sub

        ' The 0–100 position becomes a fraction v, and the white value is MaxValue raised to v:
        ' with MaxValue 1000, 50 gives about 31.6, 0 gives 1 and 100 gives 1000.
        Dim value = projectFieldWhiteSlider.Value / 100
        myGlobalSettings.ActiveProject.Field.WhiteValue = CSng(Math.Pow(myGlobalSettings.ActiveProject.Field.MaxValue, value))
    End Sub

    Public Property ProjectScalarWhite As Single
        Get
            Return _projectScalarWhite
        End Get
        Set(value As Single)
            ' An unchanged value returns early, so the scale and slider are left alone and no
            ' event is raised.
            If _projectScalarWhite = value Then Exit Property
            _projectScalarWhite = value
            ' The heat-map scale's upper limit follows the white value.
            _GradeScale.MaxValue = _projectScalarWhite

            If myGlobalSettings.ActiveProject.Field IsNot Nothing Then
                ' The slider is moved only when the field maximum is above 0.1.
                If myGlobalSettings.ActiveProject.Field.MaxValue > 0.1 Then
                    ' This reverses the slider mapping: log(31.6)/log(1000) is about 0.5, so the
                    ' slider goes to 50.
                    Dim relativePos As Double = Log(_projectScalarWhite) / Log(myGlobalSettings.ActiveProject.Field.MaxValue)
                    ' A NaN result puts the slider at the top (1, shown as 100).
                    If Double.IsNaN(relativePos) Then
                        relativePos = 1
                    End If
                    ' The position is clamped to 0–100 before it is given to the slider.
                    projectFieldWhiteSlider.Value = Max(0, Min(100, CInt(100 * relativePos)))
                End If
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ProjectScalarWhite)))
        End Set
    End Property

#End Region

#Region "Field Control Whites"

    Private Sub gradeFieldButton_Click(sender As Object, e As EventArgs) Handles meshGradeFieldButton.Click
        Dim form = New MeshProjectFieldForm(myGlobalSettings, CadViewport)
        ShowChildForm(form)
    End Sub

    Private Sub blockModelPropertiesButton_Click(sender As Object, e As EventArgs)
        ' The properties dialog opens only when the project has a block model.
        If myGlobalSettings.ActiveProject.BlockModel IsNot Nothing Then
            Dim dlg = New BlockModelProperties2(myGlobalSettings)
            ShowChildForm(dlg)
        End If
    End Sub

    ''' <summary>
    ''' Both approximation buttons open the same drift approximation form.
    ''' </summary>
    Private Sub driftApproximationButton_Click(sender As Object, e As EventArgs) Handles driftApproximationButton.Click, ApproximationButton.Click
        Dim form = New DriftApproximationForm(myGlobalSettings)
        ShowChildForm(form)
    End Sub

#End Region
End Class
