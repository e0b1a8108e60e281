' Collects the settings for exporting a ring set's laser lines: the target file, horizontal and
' vertical offsets, an optional dump correction factor with its ring-to-dump pivot distance, and
' whether to project to the lowest elevation. All values live on an ExportLaserLinesController
' that the controls are data-bound to, so the public read-only properties simply read the
' controller. Construction sets up the unit inputs, creates the controller, binds it and then
' loads remembered values from StringMap. When the dialog closes with OK, the values are written
' back to StringMap as text.
Imports Aegis.Common
Imports calmeZo.Utilities.Helpers
Imports UUBase.Common.Math.Units

Public Class ExportLaserLines
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' StringMap keys. Each value is saved with ToString in the FormClosed handler and read back as
    ''' Double or Boolean in SetUpControls.
    ''' </summary>
    Private Const str_DEFAULT_LASER_OFFSET As String = "DEFAULT_LASER_OFFSET"
    Private Const str_DEFAULT_VERTICAL_LASER_OFFSET As String = "DEFAULT_VERTICAL_LASER_OFFSET"
    Private Const str_DEFAULT_LASER_OFFSET_CF As String = "DEFAULT_LASER_OFFSET_CF"
    Private Const str_DEFAULT_LASER_OFFSET_RING_PIVOT_DISTANCE As String = "DEFAULT_LASER_OFFSET_RING_PIVOT_DISTANCE"
    ''' <summary>
    ''' Written only by BrowseButton_Click, after a file has been chosen, so the next browse starts
    ''' in that folder.
    ''' </summary>
    Private Const str_DEFAULT_LASER_OFFSET_INITIAL_FOLDER = "DEFAULT_LASER_OFFSET_INITIAL_FOLDER"
    Private Const str_LASER_OFFSET_PROJECTION_KEY_KEY = "LASER_OFFSET_PROJECTION_KEY_KEY"

    ''' <summary>
    ''' Created in SetUpControls during construction. Every property and handler below reads it.
    ''' </summary>
    Private m_ExportLaserLinesController As ExportLaserLinesController

    ''' <summary>
    ''' Only shapes the file-type filter string passed to the save prompt.
    ''' </summary>
    Private _validfileextensions As ProjectConstants.SupportedExtensions

    ''' <summary>
    ''' The laser-line export of a ring set, its file named after the ring set; the offsets last
    ''' kept with OK are restored. The file kinds offered default to Datamine, Surpac and DXF.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringSetId As String,
                   Optional extensions As ProjectConstants.SupportedExtensions = ProjectConstants.SupportedExtensions.Datamine Or ProjectConstants.SupportedExtensions.Surpac Or ProjectConstants.SupportedExtensions.DXF)
        MyBase.New(globalSettings)
        InitializeComponent()
        _validfileextensions = extensions
        SetUpControls(ringSetId)
        AddHandler FormClosed, AddressOf ExportLaserLines_FormClosed
        AddHandler MyBase.HelpButtonClicked, AddressOf ExportLaserLines_HelpRequest
    End Sub

    ''' <summary>
    ''' The ring set id arrives here as FileName and becomes the controller's DefaultFileNameBase,
    ''' from which GetSuggestedFileName builds the suggested name.
    ''' </summary>
    Private Sub SetUpControls(FileName As String)
        ' The three length inputs are set up identically and take the active project's Metric
        ' flag.
        ControlExtensions.Initialize(Me.dui_LaserOffsetHorizontal, New LengthConverter(1), 1, 3, ActiveProject.Metric, 3)
        ControlExtensions.Initialize(Me.dui_LaserOffsetVertical, New LengthConverter(1), 1, 3, ActiveProject.Metric, 3)
        ControlExtensions.Initialize(Me.dui_DumpRingPivotDistance, New LengthConverter(1), 1, 3, ActiveProject.Metric, 3)

        ' Bindings are created right after the controller and before the stored values are
        ' assigned, so the assignments below land on the properties the controls are bound to.
        m_ExportLaserLinesController = New ExportLaserLinesController() With {.DefaultFileNameBase = FileName}
        Me.CreateBindings()
        Me.m_ExportLaserLinesController.LaserLineHorizontalOffset = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(StringMap, str_DEFAULT_LASER_OFFSET, 0)
        Me.m_ExportLaserLinesController.LaserLineVerticalOffset = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(StringMap, str_DEFAULT_VERTICAL_LASER_OFFSET, 0)
        Me.m_ExportLaserLinesController.ApplyDumpCorrectionFactor = DictionaryHelpers.RetrieveValueFromDictionary(Of Boolean)(StringMap, str_DEFAULT_LASER_OFFSET_CF, False)
        Me.m_ExportLaserLinesController.RingPivotDistance = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(StringMap, str_DEFAULT_LASER_OFFSET_RING_PIVOT_DISTANCE, 0)

        ' Unlike the other settings, projection falls back to True when nothing is stored.
        Me.m_ExportLaserLinesController.ProjectToLowestElevation = DictionaryHelpers.RetrieveValueFromDictionary(Of Boolean)(StringMap, str_LASER_OFFSET_PROJECTION_KEY_KEY, True)
    End Sub

    ''' <summary>
    ''' Values are saved only on OK. Cancel, or closing the window any other way, leaves the stored
    ''' values as they were.
    ''' </summary>
    Private Sub ExportLaserLines_FormClosed(sender As Object, e As FormClosedEventArgs)
        If Me.DialogResult = DialogResult.OK Then
            StringMap.Item(str_DEFAULT_LASER_OFFSET) = Me.m_ExportLaserLinesController.LaserLineHorizontalOffset.ToString
            StringMap.Item(str_DEFAULT_VERTICAL_LASER_OFFSET) = Me.m_ExportLaserLinesController.LaserLineVerticalOffset.ToString
            StringMap.Item(str_DEFAULT_LASER_OFFSET_CF) = Me.m_ExportLaserLinesController.ApplyDumpCorrectionFactor.ToString
            StringMap.Item(str_DEFAULT_LASER_OFFSET_RING_PIVOT_DISTANCE) = Me.m_ExportLaserLinesController.RingPivotDistance.ToString
            StringMap.Item(str_LASER_OFFSET_PROJECTION_KEY_KEY) = Me.m_ExportLaserLinesController.ProjectToLowestElevation.ToString
        End If
    End Sub

    ''' <summary>
    ''' Meant to be read by the caller after the dialog has closed. Each property returns the
    ''' controller's current value.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return Me.m_ExportLaserLinesController.ExportFileName
        End Get
    End Property

    Public ReadOnly Property LaserLineHorizontalOffset As Double
        Get
            Return Me.m_ExportLaserLinesController.LaserLineHorizontalOffset
        End Get
    End Property

    Public ReadOnly Property LaserLineVerticalOffset As Double
        Get
            Return Me.m_ExportLaserLinesController.LaserLineVerticalOffset
        End Get
    End Property

    Public ReadOnly Property ApplyDumpCorrectionFactor As Boolean
        Get
            Return Me.m_ExportLaserLinesController.ApplyDumpCorrectionFactor
        End Get
    End Property

    Public ReadOnly Property DistanceRingPivotToDumpPivot As Double
        Get
            Return Me.m_ExportLaserLinesController.RingPivotDistance
        End Get
    End Property

    Public ReadOnly Property ProjectToLowestElevation As Boolean
        Get
            ' The controller is assigned during construction, so this check only fails if
            ' SetUpControls did not run.
            If Me.m_ExportLaserLinesController Is Nothing Then
                Throw New ArgumentException("The ExportLaserLinesController has not been initialized. Please ensure the form is opened before attempting to set a value")
            End If

            Return Me.m_ExportLaserLinesController.ProjectToLowestElevation
        End Get
    End Property

    ''' <summary>
    ''' Binds the ExportLaserLinesController
    ''' </summary>
    Private Sub CreateBindings()
        CreateNewBinding(Me.TextBoxXFilename, "Text", Me.m_ExportLaserLinesController, "ExportFileName", DataSourceUpdateMode.OnPropertyChanged, True, True)
        CreateNewBinding(Me.dui_LaserOffsetHorizontal, "BaseValue", Me.m_ExportLaserLinesController, "LaserLineHorizontalOffset", DataSourceUpdateMode.OnPropertyChanged, True, True)
        CreateNewBinding(Me.dui_LaserOffsetVertical, "BaseValue", Me.m_ExportLaserLinesController, "LaserLineVerticalOffset", DataSourceUpdateMode.OnPropertyChanged, True, True)
        CreateNewBinding(Me.dui_DumpRingPivotDistance, "BaseValue", Me.m_ExportLaserLinesController, "RingPivotDistance", DataSourceUpdateMode.OnPropertyChanged, True, True)
        ' Negated binding. The pivot distance is editable only while ApplyDumpCorrectionFactor is
        ' true, so unticking the checkbox makes the field read-only.
        CreateNewNegatedBinding(Me.dui_DumpRingPivotDistance, "IsInputReadOnly", Me.m_ExportLaserLinesController, "ApplyDumpCorrectionFactor", False)
        CreateNewBinding(Me.chkbox_UseDumpCorrectionFactor, "Checked", Me.m_ExportLaserLinesController, "ApplyDumpCorrectionFactor", DataSourceUpdateMode.OnPropertyChanged, True, True)
        ' OK stays disabled until the controller's EnableOk is true (a file name is given).
        CreateNewBinding(Me.OKButton, "Enabled", Me.m_ExportLaserLinesController, "EnableOk", DataSourceUpdateMode.OnPropertyChanged, True, True)
        CreateNewBinding(Me.chkbx_project_to_lowest_elevation, "Checked", Me.m_ExportLaserLinesController, "ProjectToLowestElevation", DataSourceUpdateMode.OnPropertyChanged, True, True)
    End Sub

    ''' <summary>
    ''' Lets the user pick the export file, starting from the folder remembered from the last
    ''' successful browse.
    ''' </summary>
    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        '  init our dialog with a suggested filename

        Dim foldername = DictionaryHelpers.RetrieveValueFromDictionary(Of String)(StringMap, str_DEFAULT_LASER_OFFSET_INITIAL_FOLDER, String.Empty)
        ' Built from the ring set id given at construction and the project's unit system.
        Dim suggestedfilename = Me.m_ExportLaserLinesController.GetSuggestedFileName(ActiveProject.Metric)

        ' The file-type filter follows the extensions passed to the constructor.
        Dim filepathstring As String = ProjectConstants.ConstructExtensionFilter(_validfileextensions)

        ' The prompt is given these three extensions as its list.
        Dim supportedFileExtensions As New List(Of String) From {ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension}

        Dim defaultextension As String = ""

        ' Assigning ExportFileName updates the bound text box and, through the controller, the
        ' EnableOk state of the OK button.
        Me.m_ExportLaserLinesController.ExportFileName = UserPrompts.CachableExtensionPromptForFileName(String.Format(My.Resources.UI_Strings.str_Export_to_file, suggestedfilename), suggestedfilename, supportedFileExtensions, defaultextension, StringMap, Me, filepathstring, foldername, True)

        ' An empty result, as from a cancelled prompt, skips remembering a folder.
        If Not String.IsNullOrEmpty(Me.m_ExportLaserLinesController.ExportFileName) Then
            'wrapped in a try/catch because the string can potentially be invalid
            Try
                ' GetDirectoryName can throw ArgumentException on a malformed path. In that case
                ' the previously remembered folder is kept.
                StringMap.Item(str_DEFAULT_LASER_OFFSET_INITIAL_FOLDER) = System.IO.Path.GetDirectoryName(Me.m_ExportLaserLinesController.ExportFileName)
            Catch ex As ArgumentException
                ' silently swallow.
            End Try
        End If
    End Sub

    Private Sub OKButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' DialogResult must be set before Close so the FormClosed handler sees OK and saves the
        ' settings.
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        ' With Cancel, the FormClosed handler writes nothing, though the caller can still read the
        ' properties.
        Me.DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub

    ''' <summary>
    ''' Wired to the title-bar help button in the constructor.
    ''' </summary>
    Private Sub ExportLaserLines_HelpRequest(sender As Object, hlpevent As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPORT_LASER_LINES)
    End Sub

End Class
