' Edits the header and mine location of the active project in a modal form, either for the current
' project or for a new one built from the default project. The constructor saves the project
' active at open in WorkingProject, may swap in a fresh default project, and binds the header text
' boxes to it. OK checks the folder, and in create mode the target file, then refreshes
' DefaultProject and makes the edited project WorkingProject. FormClosed runs after both OK and
' Cancel: it reverts unsaved repository edits and makes WorkingProject active again. Choosing a
' mine rebuilds the location list, and choosing a location rebuilds the location field bindings.
Imports Stroma.Grid
Imports CalteNor.Common.BindingComponents
Imports uub = UUBase.Common
Imports uuf = UUBase.Common.files
Imports Aegis.Common
Imports UUBase.Common.Core
Imports CalteNor.Common.Databinding
Imports calmeZo.UI.Controls.Dialogs
Imports System.IO
Imports UUBase.Common.CoreUtils
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports UUBase.Data.Core
Imports DevComponents.DotNetBar
Imports UUBase.Data.Components
Imports Aegis.DBAdmin
Imports UUBase.Common.Constants
Imports UU_CAD

Public Partial Class ProjectForm5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Project made active again by FormClosed. It holds the project that was active at open, and
    ''' OkButton_Click replaces it with the edited project, so Cancel restores the old project and
    ''' OK keeps the new one.
    ''' </summary>
    Private WorkingProject As Project
    ''' <summary>
    ''' True in create mode; only then does OK check whether the project file exists and rebuild
    ''' DefaultProject.
    ''' </summary>
    Private ProjectCreated As Boolean

    ''' <summary>
    ''' Binds the location text boxes to one MineLocation. ClearMineDataBindings disposes it and
    ''' builds a new one on each location change, so only one location is bound at a time.
    ''' </summary>
    Private baseUnitController As RecursiveDataBindingController

    ''' <summary>
    ''' Property name sent with PropertyChanged when DisplayBaseUnits changes.
    ''' </summary>
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"
    Private _display_base_units As Boolean

    ''' <summary>
    ''' Handler for the FormClosed event. Unsaved repository edits are reverted first, then
    ''' ActiveProject passes through a newly created default project before it is set to
    ''' WorkingProject, so the final assignment never starts from the same object.
    ''' </summary>
    ''' <summary>
    ''' The project's properties; with createProject, a new project made from the default one,
    ''' which becomes the active project only when OK is pressed.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, createProject As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        ProjectCreated = createProject
        ' Captured before the next line replaces ActiveProject, because this is the project
        ' FormClosed restores after a Cancel.
        WorkingProject = _global.ActiveProject
        ' In create mode, every binding below targets the new default project, not the one saved
        ' in WorkingProject.
        If createProject Then _global.ActiveProject = _global.CreateDefaultProject()

        ' Bindings hold this header object itself, so they keep pointing at it even after
        ' FormClosed replaces ActiveProject.
        Dim header = _global.ActiveProject.Header
        ' OnPropertyChanged pushes each keystroke into the header, so OK reads Location and
        ' FilePath with the edits already applied.
        ProjectNameTextBox.DataBindings.Add("Text", header, NameOf(ProjectHeader.Id), False, DataSourceUpdateMode.OnPropertyChanged)
        LocationTextbox.DataBindings.Add("Text", header, NameOf(ProjectHeader.Location), False, DataSourceUpdateMode.OnPropertyChanged)
        NameTextbox.DataBindings.Add("Text", header, NameOf(ProjectHeader.CreatedBy), False, DataSourceUpdateMode.OnPropertyChanged)
        KeywordsTextbox.DataBindings.Add("Text", header, NameOf(ProjectHeader.Keywords), False, DataSourceUpdateMode.OnPropertyChanged)
        DescriptionTextBox.DataBindings.Add("Text", header, NameOf(ProjectHeader.Description), False, DataSourceUpdateMode.OnPropertyChanged)
        ' Fills the mine combo and reselects the project's mine, which can in turn trigger the
        ' location binding through SelectedIndexChanged.
        BindMineProjectList()

        AddHandler FormClosed, AddressOf ProjectForm_FormClosed
        AddHandler HelpButtonClicked, AddressOf ProjectForm_HelpButtonClicked
    End Sub

    Private Sub ProjectForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        '   Return to previous project on repository
        _global.ActiveRepository.RevertDirtyItems()
        ' ActiveProject passes through a fresh default project, and Application.DoEvents handles
        ' pending window messages while that project is active.
        _global.ActiveProject = _global.CreateDefaultProject()

        Application.DoEvents()
        ' WorkingProject is still the original project after Cancel, or the edited one after OK.
        _global.ActiveProject = WorkingProject

    End Sub

    ''' <summary>
    ''' Closing without setting DialogResult still runs FormClosed, which reverts repository edits
    ''' and restores the previous project.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Close()
    End Sub

    Private Sub BrowseButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton2.Click

        ShowLocationDialog()

    End Sub


#Region " Private methods"


    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim answer As DialogResult

        ' Location comes from the bound text box or from ShowLocationDialog. A missing folder is
        ' offered for creation, with No as the default button.
        If Not System.IO.Directory.Exists(_global.ActiveProject.Header.Location) Then
            answer = MessageBox.Show(Me, My.Resources.UI_Strings.str_Location_folder_doesn_exist_Do_You, My.Resources.UI_Strings.str_Create_Directory, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Application.DoEvents()
            If answer = Windows.Forms.DialogResult.No Then Exit Sub
            Try
                System.IO.Directory.CreateDirectory(_global.ActiveProject.Header.Location)

            Catch ex As Exception
                MessageBox.Show(Me, My.Resources.UI_Strings.str_There_is_an_issue_with_the_folder)
                Exit Sub

            End Try
        End If
        If ProjectCreated Then
            Dim filepath As String
            ' An existing file blocks creation, and the form stays open so the name or location
            ' can be changed.
            filepath = _global.ActiveProject.Header.FilePath
            If File.Exists(filepath) Then
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_already_exists_Please_choose, filepath), My.Resources.UI_Strings.str_File_name_already_exists)
                Exit Sub
            End If

            ' DefaultProject becomes a clone of the new project with a blank description, the
            ' standard new-project name and no CAD meshes.
            _global.DefaultProject = _global.ActiveProject.Clone
            _global.DefaultProject.Header.Description = ""
            _global.DefaultProject.Header.Id = My.Resources.UI_Strings.str_New_Project
            _global.DefaultProject.CADMeshes.Clear()
            ' The checkbox also sets the five cached parameter sets, drill included, to Nothing in
            ' that clone.
            If ClearCachedSettingsCheckBox2.Checked Then
                _global.DefaultProject.StopeLayoutParameters = Nothing
                _global.DefaultProject.DrillingParameters = Nothing
                _global.DefaultProject.Drill = Nothing
                _global.DefaultProject.LoadingParameters = Nothing
                _global.DefaultProject.PrimingParameters = Nothing
            End If
        End If

        ' IsDirty and the Mine test are joined with And, so both are evaluated every time. The
        ' active location is captured before the revert. If the reverted list no longer holds it
        ' (for example the blank location added from the combo), it is added back, made active and
        ' saved.
        If _global.ActiveRepository.IsDirty() And Not _global.ActiveProject.Mine Is Nothing Then
            Dim currentLoc As MineLocation
            currentLoc = _global.ActiveProject.Mine.ActiveLocation

            _global.ActiveRepository.RevertDirtyItems()
            If Not _global.ActiveProject.Mine.Locations.Contains(currentLoc) Then
                _global.ActiveProject.Mine.Locations.Add(currentLoc)
                _global.ActiveProject.Mine.ActiveLocation = currentLoc
                _global.ActiveRepository.Save()
            End If

        End If
        ' Switches the project FormClosed restores from the original to the edited one.
        WorkingProject = _global.ActiveProject
        DialogResult = DialogResult.OK
        Close()

    End Sub


    ''' <summary>
    ''' Opens a folder prompt at the current location. An empty result counts as cancel and changes
    ''' nothing.
    ''' </summary>
    Private Sub ShowLocationDialog()
        Dim sFolder As String

        sFolder = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_Folder_where_the_Project, _global.ActiveProject.Header.Location)

        If String.IsNullOrEmpty(sFolder) Then Exit Sub

        Try

            ' GetAccessControl serves as an access probe. An UnauthorizedAccessException shows an
            ' error and then prompts again by recursion, adding one call level per refused folder
            ' until the user picks an accessible folder or cancels.
            Directory.GetAccessControl(sFolder)

        Catch ex As UnauthorizedAccessException

            MessageBox.Show(Me, My.Resources.UI_Strings.str_You_do_not_have_access_to_directory, My.Resources.UI_Strings.str_Create_Directory, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            ShowLocationDialog()
            Exit Sub

        End Try

        ' Only a folder that exists is written to the header.
        If Directory.Exists(sFolder) Then

            _global.ActiveProject.Header.Location = sFolder

        End If

    End Sub

    ''' <summary>
    ''' Input box prefilled with the current name. An empty answer cancels, and the case-insensitive
    ''' compare ignores a change of case alone, so "pit a" to "Pit A" is dropped. Writing Text
    ''' pushes the value to the header through the binding.
    ''' </summary>
    Private Sub AddProjectNameButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddProjectNameButton2.Click
        Dim text As String

        text = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_name_for_the_project, My.Resources.UI_Strings.str_Project_Name, ProjectNameTextBox.Text, False)
        If String.IsNullOrEmpty(text) Then Exit Sub

        If Not String.Equals(text, ProjectNameTextBox.Text, StringComparison.InvariantCultureIgnoreCase) Then
            ProjectNameTextBox.Text = text
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the name button, with the empty-answer and case-insensitive-equal checks folded
    ''' into one exit.
    ''' </summary>
    Private Sub AddKeyWordsButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddKeyWordsButton2.Click
        Dim text As String

        text = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_list_of_keywords_associated, My.Resources.UI_Strings.str_Project_Keywords, KeywordsTextbox.Text, False)
        If String.IsNullOrEmpty(text) OrElse String.Equals(text, KeywordsTextbox.Text, StringComparison.InvariantCultureIgnoreCase) Then Exit Sub

        KeywordsTextbox.Text = text

    End Sub

    ''' <summary>
    ''' Same flow for the author, which is bound to CreatedBy.
    ''' </summary>
    Private Sub AddAuthorButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddAuthorButton2.Click
        Dim text As String

        text = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_the_name_of_the_project_author, My.Resources.UI_Strings.str_Project_Author, NameTextbox.Text, False)
        If String.IsNullOrEmpty(text) Then Exit Sub

        If Not String.Equals(text, NameTextbox.Text, StringComparison.InvariantCultureIgnoreCase) Then
            NameTextbox.Text = text

        End If

    End Sub

    ''' <summary>
    ''' Same flow for the description.
    ''' </summary>
    Private Sub AddDescriptionButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddDescriptionButton2.Click
        Dim text As String

        text = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_description_of_the_project, My.Resources.UI_Strings.str_Project_Description, DescriptionTextBox.Text, False)
        If String.IsNullOrEmpty(text) OrElse String.Equals(text, DescriptionTextBox.Text, StringComparison.InvariantCultureIgnoreCase) Then Exit Sub

        DescriptionTextBox.Text = text

    End Sub

    ''' <summary>
    ''' Opens the data manager modally on the mine grid for the project's mine. The combo is rebuilt
    ''' afterwards so mines changed there show up.
    ''' </summary>
    Private Sub LaunchDatamanagerButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LaunchDatamanagerButton2.Click
        Using dbForm As New MainForm(_global, _global.ActiveRepository, MainForm.GridToDisplay.Mine, _global.ActiveProject.Mine)
            dbForm.ShowDialog(Me)
        End Using
        BindMineProjectList()

    End Sub

    ''' <summary>
    ''' Invalid file-name text is replaced by MakeSafeFilename's result with '_' as the replacement
    ''' character. e.Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub ProjectNameTextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ProjectNameTextBox.Validating
        If Not uuf.Paths.IsFilenameStringValid(ProjectNameTextBox.Text) Then
            ProjectNameTextBox.Text = uuf.Paths.MakeSafeFilename(ProjectNameTextBox.Text, "_"c)
        End If
    End Sub

    ''' <summary>
    ''' A selection that is not a Mine disables the location editors and leaves ActiveProject.Mine
    ''' unchanged. A Mine becomes the project's mine, and its locations and contacts are bound.
    ''' </summary>
    Private Sub ActiveMineComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ActiveMineComboBox2.SelectedIndexChanged

        Dim activeMine As Mine

        activeMine = TryCast(ActiveMineComboBox2.SelectedItem, Mine)

        If activeMine Is Nothing Then
            LocationNameComboBox2.Enabled = False
            MineLevelTextbox.Enabled = False
            WorkPlaceTextbox.Enabled = False
            DivisionTextbox.Enabled = False
            StopeTextbox.Enabled = False
            OreBodyTextbox.Enabled = False

        Else
            _global.ActiveProject.Mine = activeMine

            MineIDLabel2.Text = String.Format(My.Resources.UI_Strings.str_Mine_ID, activeMine.MineID)
            BindMineLocations()
            MineContactGrid.DataSource = activeMine.Contacts
            LocationNameComboBox2.Enabled = True
            MineLevelTextbox.Enabled = True
            WorkPlaceTextbox.Enabled = True
            DivisionTextbox.Enabled = True
            StopeTextbox.Enabled = True
            OreBodyTextbox.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the list from every ID the mine provider lists, so earlier items are dropped.
    ''' </summary>
    Private Sub BindMineProjectList()
        With ActiveMineComboBox2.Items
            Dim key As DisplayProviderIdentification

            .Clear()
            For Each key In _global.MineProvider.ItemIDs
                .Add(_global.MineProvider.GetItem(key))
            Next

        End With


        ' SelectedItem finds the project's mine by Equals among the provider items. If nothing
        ' matches, no mine is selected.
        If Not _global.ActiveProject.Mine Is Nothing Then
            ActiveMineComboBox2.SelectedItem = _global.ActiveProject.Mine
        End If

    End Sub

    ''' <summary>
    ''' CType throws if the item is not a MineLocation. Any location picked, the blank one included,
    ''' is added to the mine's Locations if absent and becomes active, so picking the blank entry
    ''' creates a location.
    ''' </summary>
    Private Sub LocationNameComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LocationNameComboBox2.SelectedIndexChanged
        Dim selectedLocation As MineLocation

        selectedLocation = CType(LocationNameComboBox2.SelectedItem, MineLocation)

        If Not _global.ActiveProject.Mine.Locations.Contains(selectedLocation) Then
            _global.ActiveProject.Mine.Locations.Add(selectedLocation)
        End If

        _global.ActiveProject.Mine.ActiveLocation = selectedLocation

        ' Rebinds the text boxes to the newly active location.
        ClearMineDataBindings()

    End Sub

    ''' <summary>
    ''' Lists the mine's locations plus one blank MineLocation, unless an equal item is already
    ''' present. Sorted orders items by their text, so index 0 is the first in that order, not the
    ''' first in Locations. With no mine, the list stays empty. Setting the selection fires
    ''' LocationNameComboBox2_SelectedIndexChanged, which does the binding.
    ''' </summary>
    Private Sub BindMineLocations()
        Dim newLocation As MineLocation

        With LocationNameComboBox2
            .Items.Clear()

            If _global.ActiveProject.Mine Is Nothing Then Exit Sub

            newLocation = New MineLocation()

            .Items.AddRange(_global.ActiveProject.Mine.Locations.ToArray)
            .Sorted = True
            If Not .Items.Contains(newLocation) Then .Items.Add(newLocation)

            If Not _global.ActiveProject.Mine.ActiveLocation Is Nothing Then
                .SelectedItem = _global.ActiveProject.Mine.ActiveLocation
            Else
                .SelectedIndex = 0
            End If

        End With


    End Sub

    ''' <summary>
    ''' The old controller is disposed before the boxes are cleared, so clearing cannot write blanks
    ''' into the previous location. A new controller is built only when a mine and an active
    ''' location exist; otherwise the boxes stay empty and unbound.
    ''' </summary>
    Private Sub ClearMineDataBindings()
        If Not baseUnitController Is Nothing Then
            baseUnitController.Dispose()
            baseUnitController = Nothing
        End If


        MineLevelTextbox.Clear()
        WorkPlaceTextbox.Clear()
        DivisionTextbox.Clear()
        StopeTextbox.Clear()
        OreBodyTextbox.Clear()
        If _global.ActiveProject.Mine IsNot Nothing Then

            If _global.ActiveProject.Mine.ActiveLocation IsNot Nothing Then
                baseUnitController = New RecursiveDataBindingController(_global.ActiveProject.Mine.ActiveLocation)

                With baseUnitController
                    .Add(LocationNameComboBox2, My.Resources.UI_Strings.str_Text, UUBase.Common.PI_NAME)
                    .Add(MineLevelTextbox, My.Resources.UI_Strings.str_Text, UUBase.Common.Core.PI_MINELEVEL)
                    .Add(WorkPlaceTextbox, My.Resources.UI_Strings.str_Text, UUBase.Common.Core.PI_WORKPLACE)
                    .Add(DivisionTextbox, My.Resources.UI_Strings.str_Text, UUBase.Common.Core.PI_DIVISION)
                    .Add(StopeTextbox, My.Resources.UI_Strings.str_Text, UUBase.Common.PI_STOPE)
                    .Add(OreBodyTextbox, My.Resources.UI_Strings.str_Text, UUBase.Common.Core.PI_OREBODY)

                End With

            End If

        End If


    End Sub


    ''' <summary>
    ''' Adds six contact columns bound by property name. Title is 200 wide and the rest 100, and
    ''' every column gets the same two alignments.
    ''' </summary>
    Private Sub BindMineContactsGrid()
        Dim titleWidth As Integer
        Dim txtWidth As Integer
        Dim alignment As StringAlignment
        Dim Lalignment As StringAlignment


        titleWidth = 200
        txtWidth = 100
        alignment = StringAlignment.Center
        Lalignment = StringAlignment.Near

        With MineContactGrid
            .AddBindingColumn(My.Resources.UI_Strings.str_Title, UUBase.Common.PI_COMMON_TITLE, True, False, alignment, Lalignment)
            .AdjustColumnWidth(UUBase.Common.PI_COMMON_TITLE, titleWidth)

            .AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Common.PI_NAME, True, False, alignment, Lalignment)
            .AdjustColumnWidth(UUBase.Common.PI_NAME, txtWidth)

            .AddBindingColumn(My.Resources.UI_Strings.str_Phone, UUBase.Common.Core.PI_PHONE, True, False, alignment, Lalignment)
            .AdjustColumnWidth(UUBase.Common.Core.PI_PHONE, txtWidth)

            .AddBindingColumn(My.Resources.UI_Strings.str_Mobile, UUBase.Common.Core.PI_MOBILE, True, False, alignment, Lalignment)
            .AdjustColumnWidth(UUBase.Common.Core.PI_MOBILE, txtWidth)

            .AddBindingColumn(My.Resources.UI_Strings.str_Fax, UUBase.Common.Core.PI_FAX, True, False, alignment, Lalignment)  'FAX
            .AdjustColumnWidth(UUBase.Common.Core.PI_FAX, txtWidth)

            .AddBindingColumn(My.Resources.UI_Strings.str_Email, UUBase.Common.Core.PI_EMAIL, True, False, alignment, Lalignment)   'EMAIL
            .AdjustColumnWidth(UUBase.Common.Core.PI_EMAIL, txtWidth)

        End With

    End Sub

    ''' <summary>
    ''' Prints through the same preview as the preview menu item.
    ''' </summary>
    Private Sub PrintButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton2.Click
        PrintReport()
    End Sub

    Private Sub CopyToClipboardMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem2.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintPreviewMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewMenuItem2.Click
        PrintReport()
    End Sub

    Private Sub PrintReport()
        ' Builds a printable document from this form, with the project's CreatedBy value, and
        ' shows it in preview.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' Puts a screen capture of the form on the clipboard. True keeps the data there after the
        ' application exits.
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

    Private Sub ProjectForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_NEW_PROJECT_WINDOW)

    End Sub


#End Region

    ''' <summary>
    ''' The getter returns only the field, so changes to the radio button made by the user do not
    ''' flow back here.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _display_base_units
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value returns early and raises no event.
            If _display_base_units = value Then Exit Property

            _display_base_units = value
            ' Mirrors the value onto MetricRadioButton2 before notifying listeners.
            MetricRadioButton2.Checked = value
            Me.OnPropertyChanged(PI_DISPLAYBASEUNITS)

        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged for bindings; DisplayBaseUnits passes PI_DISPLAYBASEUNITS.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

End Class
