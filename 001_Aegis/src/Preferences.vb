' Runs the preferences dialog, working directly on the shared global settings object rather than
' on a copy. The constructor snapshots the VRD delta, the active project, a clone of the theme and
' the current UI language. Cancel writes those snapshots back, while OK only saves the default
' data folder and closes. Theme presets and property-grid edits change the global theme at once,
' and the language radio buttons write the language preference file at once. The unit radio
' buttons feed DisplayBaseUnits, which raises PropertyChanged, and a link loads the Surpac string
' record options, retrying on failure, before opening their settings dialog.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports Aegis.Common
Imports Serilog
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Converters
Imports DevComponents.DotNetBar
Imports CalteNor.Common.Components
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Colors
Imports calmeZo.Utilities.Logging

Public Class Preferences
    Inherits Aegis.ChildFormSuperClass
    Implements INotifyPropertyChanged

    Private Shared _logger As Serilog.ILogger
    ''' <summary>
    ''' Creates the logger on first use and caches it in the shared field, so every instance of the
    ''' form reuses one logger.
    ''' </summary>
    Private Shared ReadOnly Property Logger As Serilog.ILogger
        Get
            If _logger Is Nothing Then
                _logger = calmeZo.Utilities.Logging.LogManager.GetLogger(Of Preferences)()
            End If
            Return _logger
        End Get
    End Property

#Region "Save Variables"

    ''' <summary>
    ''' Holds the VRD delta as it was when the dialog opened, so Cancel can put it back.
    ''' </summary>
    Dim btnVRDDelta As Double

    ' Last Project
    Dim temp_active_project As Project
    ' Last Theme
    Dim temp_theme As Theme

    ''' <summary>
    ''' Holds the two-letter code of the UI language in force when the dialog opened. It decides
    ''' which language radio button starts checked and is the language Cancel writes back.
    ''' </summary>
    Dim selectedLanguage As String

#End Region

    ''' <summary>
    ''' The program's preferences: theme (presets and properties), units of the active project, language and the
    ''' default data folder. Theme, project and VRD changes apply at once and are given back by Cancel.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        btnVRDDelta = _global.VrdDelta
        temp_active_project = _global.ActiveProject
        temp_theme = _global.Theme.Clone()
        selectedLanguage = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        ' The grid edits the live global theme, so every property change shows at once and is
        ' undone only through the clone kept for Cancel.
        themePropertyGrid.SelectedObject = _global.Theme
        metricRadioButton.Checked = _global.ActiveProject.Metric
        imperialRadioButton.Checked = Not _global.ActiveProject.Metric
        enRadioButton.Checked = selectedLanguage = "en"
        esRadioButton.Checked = selectedLanguage = "es"
        ruRadioButton.Checked = selectedLanguage = "ru"
        zhRadioButton.Checked = selectedLanguage = "zh"
        set_default_path_button()
        ' The CheckedChanged handlers are attached only after the initial Checked values are set,
        ' so opening the dialog does not write a language preference or change the unit setting.
        AddHandler metricRadioButton.CheckedChanged, AddressOf metricRadioButton_CheckedChanged
        AddHandler imperialRadioButton.CheckedChanged, AddressOf imperialRadioButton_CheckedChanged
        AddHandler enRadioButton.CheckedChanged, AddressOf enRadioButton_CheckedChanged
        AddHandler esRadioButton.CheckedChanged, AddressOf esRadioButton_CheckedChanged
        AddHandler ruRadioButton.CheckedChanged, AddressOf ruRadioButton_CheckedChanged
        AddHandler zhRadioButton.CheckedChanged, AddressOf zhRadioButton_CheckedChanged
    End Sub

    ''' <summary>
    ''' Ignores codes not listed as available localizations. For a known code it saves the
    ''' preference and shows the notice in the chosen language. It does this by briefly switching
    ''' the resource culture to that language and then back to the language the dialog opened with,
    ''' so the rest of the form keeps its current strings.
    ''' </summary>
    Private Sub LanguageChangedHandler(language As String)
        If LocalizationHelper.AvailableLocalizations.Contains(language) Then
            LocalizationHelper.WriteLanguagePreference(language, ProjectConstants.DefaultLanguagePath)
            LanguageChangedLabel.Visible = True
            My.Resources.UI_Strings.Culture = New System.Globalization.CultureInfo(language)
            LanguageChangedLabel.Text = My.Resources.UI_Strings.str_Change_won_take_effect_until_the
            My.Resources.UI_Strings.Culture = New System.Globalization.CultureInfo(selectedLanguage)
        End If
    End Sub

#Region "Form Initialization"
    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        save_defaultpaths()
        Me.Close()
    End Sub

    Private Sub Close_Form(sender As Object, e As EventArgs) Handles abortButton.Click
        ' Cancel restores the snapshots taken in the constructor. It also rewrites the original
        ' language preference, which undoes any language picked during this session.
        _global.VrdDelta = btnVRDDelta  'restore old value
        _global.ActiveProject = temp_active_project
        _global.Theme = temp_theme
        LanguageChangedHandler(selectedLanguage)
        Me.Close()
    End Sub

#End Region

#Region "Theme"

    'Theme related
    Private Sub ThemeButtonFactory(newTheme As Theme)
        If (newTheme Is Nothing OrElse _global Is Nothing) Then
            Return
        End If
        ' Keeps a clone of the current theme so the listed behaviour and display options can be
        ' carried over to the preset. Choosing a preset then changes the look but leaves those
        ' options as the user had them.
        Dim currentTheme As Theme = _global.Theme.Clone
        _global.Theme = newTheme
        _global.Theme.DisplayCADHintWindow = currentTheme.DisplayCADHintWindow
        _global.Theme.AdjacentRingSettings = currentTheme.AdjacentRingSettings
        _global.Theme.LightTableProperties = currentTheme.LightTableProperties
        _global.Theme.AutomaticProjectSave = currentTheme.AutomaticProjectSave
        _global.Theme.StopDrillingIfOutsideStopeLimit = currentTheme.StopDrillingIfOutsideStopeLimit
        _global.Theme.IgnoreDrillRegionForSlotPlacement = currentTheme.IgnoreDrillRegionForSlotPlacement
        _global.Theme.UseTrueBurdens = currentTheme.UseTrueBurdens
        _global.Theme.UseTrueOffset = currentTheme.UseTrueOffset
        _global.Theme.EnableHoleFreePositionMode = currentTheme.EnableHoleFreePositionMode
        _global.Theme.DisplayHiddenWireframesInSections = currentTheme.DisplayHiddenWireframesInSections
        _global.Theme.ShowEmptyTreeNodes = currentTheme.ShowEmptyTreeNodes
        ' After the options are copied, the style manager is synced and the grid is pointed at the
        ' new theme object, because the grid still references the previous one.
        _global.Theme.SyncStyleManagerToTheme()
        Me.themePropertyGrid.SelectedObject = _global.Theme
    End Sub

    Private Sub bluePresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lunaBluePresetButton.Click
        ThemeButtonFactory(Theme.Blue)
    End Sub

    Private Sub darkPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles darkPresetButton.Click
        ThemeButtonFactory(Theme.Dark)
    End Sub

    Private Sub silverPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles silverPresetButton.Click
        ThemeButtonFactory(Theme.Gray)
    End Sub

    Private Sub classicPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles classicPresetButton.Click
        ThemeButtonFactory(Theme.Classic)
    End Sub

#End Region

#Region "Notify Property Changed Event"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Configuration Settings"
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"
    ''' <summary>
    ''' Changing the value also sets the metric radio button to match. When this is triggered by
    ''' that same button, the setter sees no change on re-entry and stops, so the update does not
    ''' loop.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            If (_DisplayBaseUnits <> value) Then
                _DisplayBaseUnits = value
                Me.metricRadioButton.Checked = value
                OnPropertyChanged(PI_DISPLAYBASEUNITS)
            End If
        End Set
    End Property
    Dim _DisplayBaseUnits As Boolean

    Public Const PI_GRADIENTENDCOLOR As String = "GradientEndColor"
    Public Property GradientEndColor As Color
        Get
            Return _GradientEndColor
        End Get
        Set(ByVal value As Color)
            If (_GradientEndColor <> value) Then
                _GradientEndColor = value
                ApplyGradientSizeChange(Me.TabControl1, Me.GradientPanel1.StartColor, _GradientEndColor, Me.GradientPanel1.Size.Height)
                OnPropertyChanged(PI_GRADIENTENDCOLOR)
            End If
        End Set
    End Property
    Dim _GradientEndColor As Color

    ''' <summary>
    ''' Gives six gradient panels a white start colour and one shared end colour. The end colour is
    ''' interpolated between the two given colours by how far down the tab control's bottom edge
    ''' sits relative to maxHeight. For example, a control at Y=20 with a height of 280 against
    ''' maxHeight 400 gives 300/400 = 0.75, because "/" yields a Double even for Integer operands.
    ''' </summary>
    Private Sub ApplyGradientSizeChange(ByVal control As System.Windows.Forms.TabControl, ByVal DefaultGradientStartColor As Color, DefaultGradientEndColor As Color, ByVal maxHeight As Integer)

        Dim currentHeight = control.Location.Y + control.Size.Height
        Dim gradientList = {GradientPanel2, GradientPanel3, GradientPanel4, _
            GradientPanel5, GradientPanel6, GradientPanel7}

        Dim counter = 0
        While (counter < gradientList.Length)
            Dim gradientPanel = gradientList(counter)
            gradientPanel.StartColor = Color.White
            gradientPanel.EndColor = ColorUtilities.LinearColorInterpolation(currentHeight / maxHeight, DefaultGradientEndColor, DefaultGradientStartColor)
            counter = counter + 1
        End While

    End Sub


#End Region

    Private Sub Preferences_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_PREFERENCES)
    End Sub

    Private Sub btn_browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Browse_Folder()
    End Sub

    Dim user_modified_path As Boolean
    ''' <summary>
    ''' Starts the folder dialog at the active project's location and accepts the result only if the
    ''' folder exists, so a cancelled dialog leaves the text box unchanged.
    ''' </summary>
    Private Sub Browse_Folder()

        Dim folder = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_Folder_where_the_Project, _global.ActiveProject.Header.Location)
        If Directory.Exists(folder) Then
            DefaultFolderLocationTextbox.Text = folder
            user_modified_path = True
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the text box names an existing folder. If saving fails, the user can
    ''' retry once. ValidateAndSetupRootFolder runs after the save attempt in either case.
    ''' </summary>
    Private Sub save_defaultpaths()
        If Directory.Exists(DefaultFolderLocationTextbox.Text) Then
            Dim default_path As Aegis.DefaultPaths = New Aegis.DefaultPaths()
            default_path.DefaultRootFolder = DefaultFolderLocationTextbox.Text
            Try
                default_path.Save()
            Catch ex As Exception
                If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Error_occurred_while_trying_to_save, ex.Message), My.Resources.UI_Strings.str_Saving_Preferences, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = DialogResult.Retry Then
                    default_path.Save()
                End If
            End Try
            ProjectConstants.ValidateAndSetupRootFolder()
        End If
    End Sub

    Private Sub set_default_path_button()
        DefaultFolderLocationTextbox.Text = ProjectConstants.DefaultRootFolder
    End Sub
    '############################
    Private Sub btn_Import_Surpac_Settings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchSurpacOptionsLabel.Click
        ' Loops until the options load or the user declines to retry, and on decline returns
        ' without opening the settings window.
        Dim config As AvailableSurpacStringRecordOptions = Nothing
        Dim ex As Exception
        While (config Is Nothing)
            Try
                Logger.Debug("Loading Surpac string records.")
                config = AvailableSurpacStringRecordOptions.Load()
            Catch ex
                ' Resetting config keeps the loop going after a failed load that the user chose to
                ' retry.
                config = Nothing
                If CustomMessageBox.ShowRetryCancel(Me, My.Resources.UI_Strings.str_Error_Opening_Settings_File, String.Format("{0}" & vbCrLf & vbCrLf & "{1}", My.Resources.UI_Strings.str_Cannot_Open_Surpac_Settings, ex.Message), MessageType.Error).Result <> ButtonPressed.Retry Then
                    Return
                End If
            End Try
        End While
        Dim settingsWindows As New SurpacStringRecordOptionSettings(_global, config)
        settingsWindows.ShowDialog(Me)
    End Sub
#Region "REGION_CONTROL_PANEL_UNIT_SYSTEM"

    Private Sub metricRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Metric_Check()
    End Sub

    Private Sub Metric_Check()
        ' Metric checked means base units. The imperial handler arrives at the same value from the
        ' opposite button, so either event leaves DisplayBaseUnits in agreement with the pair.
        DisplayBaseUnits = Me.metricRadioButton.Checked
    End Sub

    Private Sub imperialRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Imperial_Check()
    End Sub

    Private Sub Imperial_Check()
        DisplayBaseUnits = Not Me.imperialRadioButton.Checked
    End Sub

#End Region

#Region "Language"

    Private Sub enRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.English_check()
    End Sub

    Private Sub English_check()
        ' Toggling a language raises CheckedChanged on both the old and the new button. The
        ' Checked guard makes only the newly selected button write a preference.
        If enRadioButton.Checked Then
            LanguageChangedHandler("en")
        End If
    End Sub

    Private Sub esRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Spanish_Check()
    End Sub

    Private Sub Spanish_Check()
        If esRadioButton.Checked Then
            LanguageChangedHandler("es")
        End If
    End Sub

    Private Sub ruRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Russian_Check()
    End Sub

    Private Sub Russian_Check()
        If ruRadioButton.Checked Then
            LanguageChangedHandler("ru")
        End If
    End Sub

    Private Sub zhRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Chinese_Check()
    End Sub

    Private Sub Chinese_Check()
        If zhRadioButton.Checked Then
            LanguageChangedHandler("zh")
        End If
    End Sub

#End Region

End Class
