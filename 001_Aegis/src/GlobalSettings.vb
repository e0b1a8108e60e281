' Holds the application-wide settings object: display flags, folders, defaults, license state,
' recent projects and window layout, raising PropertyChanged when most values change. Construction
' gives every field a built-in default and applies the stored UI culture. LoadSettings then reads
' the machine, user, recent-projects, license and break-calculator files, and each can overwrite
' those defaults. SaveSettings writes the first four back, and SaveRecentBreakCalculators writes
' the last on its own. The binary files are versioned streams whose read order must mirror the
' write order field for field, and older versions skip blocks they never carried. The debug flag
' and the default object settings are shared fields, so every instance sees the same values.
Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Aegis.Base.Exceptions
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.Base
Imports Newtonsoft.Json.Serialization
Imports Aegis.Settings
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Extensions

Public Class GlobalSettings
	Implements IGlobalSettings

	Const aegis_default_parameters_database_filename As String = "entity.database"

	''' <summary>
	''' Format numbers written at the head of each settings file and passed to CheckVersion with the
	''' number found in the file. Raising one means adding a matching version branch in the loader
	''' so that files written with the older number still parse.
	''' </summary>
	Private Const LOCAL_MACHINE_SETTINGS_VERSION As Integer = 2
	Private Const MRU_CACHE_VERSION As Integer = 1
	Private Const USER_SETTINGS_VERSION As Integer = 15
	''' <summary>
	''' User settings files below this number are deleted on load instead of being parsed. Files
	''' from this number up to USER_SETTINGS_VERSION are read through per-version branches in
	''' LoadUserSettings.
	''' </summary>
	Private Const MINIMUM_USER_SETTINGS_VERSION As Integer = 7
	Private Const RECENT_BREAK_CALCULATORS_VERSION As Integer = 1

	''' <summary>
	''' Created on first use by the Logger property and reused after that; one instance serves all
	''' objects of this class.
	''' </summary>
	Private Shared _logger As Serilog.ILogger
	Private Shared ReadOnly Property Logger As Serilog.ILogger
		Get
			If _logger Is Nothing Then
				_logger = calmeZo.Utilities.Logging.LogManager.GetLogger(Of GlobalSettings)()
			End If
			Return _logger
		End Get
	End Property

	''' <summary>
	''' Backing repository for the five provider properties below. It stays Nothing until
	''' ActiveRepository is assigned, so ActiveRepository must be set before any provider property
	''' is read.
	''' </summary>
	Private DataProvider As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService

	''' <summary>
	''' Returns the repository's explosive list. The next four properties do the same for primers,
	''' detonators, drill rigs and mines.
	''' </summary>
	Public ReadOnly Property ExplosiveProvider As UUBase.Data.Core.IDisplayProvider(Of Explosive)
		Get
			Return DataProvider.Explosives
		End Get
	End Property
	Public ReadOnly Property PrimerProvider As UUBase.Data.Core.IDisplayProvider(Of Primer)
		Get
			Return DataProvider.Primers
		End Get
	End Property
	Public ReadOnly Property DetonatorProvider As UUBase.Data.Core.IDisplayProvider(Of Detonator)
		Get
			Return DataProvider.Detonators
		End Get
	End Property
	Public ReadOnly Property DrillProvider As UUBase.Data.Core.IDisplayProvider(Of DrillRig)
		Get
			Return DataProvider.DrillRigs
		End Get
	End Property
	Public ReadOnly Property MineProvider As UUBase.Data.Core.IDisplayProvider(Of Mine)
		Get
			Return DataProvider.Mines
		End Get
	End Property
	Public Shared ReadOnly Property ApplicationName As String
		Get
			Return "Aegis"
		End Get
	End Property

	''' <summary>
	''' Read from the current culture on every call, so it follows culture changes. The instance
	''' CurrencyCharacter starts from this value and may then be replaced by the value in the user
	''' settings file.
	''' </summary>
	Public Shared ReadOnly Property CurrencyCharacterStatic As String
		Get
			Return Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol
		End Get
	End Property

	''' <summary>
	''' Clipboard format names. Copy and paste code must use the same string for data to round-trip.
	''' </summary>
	Public Shared ReadOnly Property ClipboardReportItemsIDENTIFIER As String
		Get
			Return "calmeZoAegisReportItems"
		End Get
	End Property

	Public Shared ReadOnly Property ClipboardSlotPatternHolesIdentifier As String
		Get
			Return "calmeZoAegisSlotPatternHoles"
		End Get
	End Property
	''' <summary>
	''' Combines the user's Documents folder with the company folder name constant; the folder
	''' itself is not created here.
	''' </summary>
	Public Shared Function UserFolder() As String
		Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), ProjectConstants.CompanyFolderName)
	End Function


#Region "Interface Implementation"
#Region "Project Data"
	''' <summary>
	''' Assigning the instance already held is ignored. This property raises no change notification.
	''' </summary>
	Public Property ActiveRepository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
		Get
			Return DataProvider
		End Get
		Set(value As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService)
			If DataProvider Is value Then Return
			DataProvider = value
		End Set
	End Property

	Public Property PresentationMode As Boolean
	Private _interactionObject As ProjectInteractionObject
	''' <summary>
	''' Created on first read with a reference back to this settings object, then reused for the
	''' lifetime of the object.
	''' </summary>
	Public ReadOnly Property InteractionObject As ProjectInteractionObject
		Get
			If _interactionObject Is Nothing Then _interactionObject = New ProjectInteractionObject(Me)
			Return _interactionObject
		End Get
	End Property
	Public Const PI_ACTIVE_DRIFT_OBJECTS As String = "InteractionObject"
	Private _actions As ProjectDesignerActions
	''' <summary>
	''' Built lazily in the same way as InteractionObject, with a reference back to this object.
	''' </summary>
	Public ReadOnly Property Actions As ProjectDesignerActions
		Get
			If _actions Is Nothing Then _actions = New ProjectDesignerActions(Me)
			Return _actions
		End Get
	End Property
	''' <summary>
	''' Shared across all instances. The constructor resets it to AllDefaultSettings.DefaultValue,
	''' so building a second settings object replaces whatever defaults the first one loaded.
	''' </summary>
	Private Shared _defaultSettings As AllDefaultSettings
#End Region
#Region "Settings"
	''' <summary>
	''' Falls back to AllDefaultSettings.DefaultValue if read while still Nothing. Assigning the
	''' instance already held does nothing.
	''' </summary>
	Public Shared Property DefaultObjectSettings As AllDefaultSettings
		Get
			If _defaultSettings Is Nothing Then _defaultSettings = AllDefaultSettings.DefaultValue
			Return _defaultSettings
		End Get
		Set(ByVal value As AllDefaultSettings)
			If _defaultSettings Is value Then Exit Property
			_defaultSettings = value
		End Set
	End Property
	Public Const DEBUG_PROPERTY_IDENTIFIER As String = "Debug"

	''' <summary>
	''' Shared field behind both Debug and StaticDebug, so a change made through one instance is
	''' visible everywhere. PropertyChanged is raised only by the instance whose setter ran.
	''' </summary>
	Private Shared _debug As Boolean
	Public Property Debug As Boolean
		Get
			Return _debug
		End Get
		Set(ByVal value As Boolean)
			If _debug = value Then Exit Property
			_debug = value

			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Debug)))
		End Set
	End Property

	Public Shared ReadOnly Property StaticDebug As Boolean
		Get
			Return _debug
		End Get
	End Property

	Public Const ACTIVE_PROJECT_PROPERTY_IDENTIFIER As String = "ActiveProject"

	Private _activeProject As Project
	Public Property ActiveProject As Project
		Get
			Return _activeProject
		End Get
		Set(value As Project)
			If _activeProject Is value Then
				Return
			End If

			' The old project's Application.Idle handler is removed before the swap. Otherwise the
			' replaced project would keep receiving idle calls and stay referenced by the event.
			If Not _activeProject Is Nothing Then RemoveHandler Application.Idle, AddressOf _activeProject.applicationIdle
			_activeProject = value
			If Not (_activeProject Is Nothing) Then
				' The back-reference is set before the idle handler is attached, so it is in place
				' before the first idle callback can run.
				_activeProject.GlobalSettings = Me
				AddHandler Application.Idle, AddressOf _activeProject.applicationIdle
			End If
			OnPropertyChanged(NameOf(ActiveProject))
		End Set
	End Property
	Public Const THEME_PROPERTY_IDENTIFIER As String = "Theme"

	Private _theme As Theme
	Public Property Theme As Theme
		Get
			Return _theme
		End Get
		Set(value As Theme)
			' This setter has no equality check, so every assignment raises PropertyChanged, even
			' one that repeats the current value.
			_theme = value
			OnPropertyChanged(NameOf(Theme))
		End Set
	End Property
	Public Const WIREFRAME_PROPERTY_IDENTIFIER As String = "Wireframe"

	Private _wireframe As Boolean
	Public Property Wireframe As Boolean
		Get
			Return _wireframe
		End Get
		Set(value As Boolean)
			If _wireframe = value Then Exit Property
			_wireframe = value

			OnPropertyChanged(NameOf(Wireframe))
		End Set
	End Property
	Public Const DRAW_SURFACE_PROPERTY_IDENTIFIER As String = "DrawSurface"

	Private _drawsurface As Boolean
	Public Property DrawSurface As Boolean
		Get
			Return _drawsurface
		End Get
		Set(value As Boolean)
			If _drawsurface = value Then Exit Property
			_drawsurface = value

			OnPropertyChanged(NameOf(DrawSurface))
		End Set
	End Property
	Public Const SHOW_BACKFACE_AS_GRAY_PROPERTY_IDENTIFIER As String = "ShowBackfaceAsGray"

	Private _showbackfaceasgray As Boolean
	Public Property ShowBackfaceAsGray As Boolean
		Get
			Return _showbackfaceasgray
		End Get
		Set(value As Boolean)
			If _showbackfaceasgray = value Then Exit Property
			_showbackfaceasgray = value

			OnPropertyChanged(NameOf(ShowBackfaceAsGray))
		End Set
	End Property
	Public Const SHOW_EDGES_PROPERTY_IDENTIFIER As String = "ShowEdges"

	Private _showedges As Boolean
	Public Property ShowEdges As Boolean
		Get
			Return _showedges
		End Get
		Set(value As Boolean)
			If _showedges = value Then Exit Property
			_showedges = value

			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ShowEdges)))
		End Set
	End Property
	Public Const PI_SHOW_FIELDS As String = "ShowFields"

	Private _showfields As Boolean
	Public Property ShowFields As Boolean
		Get
			Return _showfields
		End Get
		Set(value As Boolean)
			If _showfields = value Then Exit Property
			_showfields = value

			OnPropertyChanged(NameOf(ShowFields))
		End Set
	End Property
	Public Const CURRENCY_CHARACTER_PROPERTY_IDENTIFIER As String = "CurrencyCharacter"

	Private _currencychar As String
	Public Property CurrencyCharacter As String
		Get
			Return _currencychar
		End Get
		Set(value As String)
			' String.Equals accepts Nothing on either side, so assigning Nothing over Nothing
			' raises no event.
			If String.Equals(_currencychar, value) Then Exit Property

			_currencychar = value

			OnPropertyChanged(NameOf(CurrencyCharacter))
		End Set
	End Property
	Public Const DEFAULT_PROJECT_PROPERTY_IDENTIFIER As String = "DefaultProject"

	Private _default As Project
	Public Property DefaultProject As Project
		Get
			Return _default
		End Get
		Set(ByVal value As Project)
			If _default Is value Then Exit Property
			_default = value

			OnPropertyChanged(NameOf(DefaultProject))
		End Set
	End Property
	''' <summary>
	''' Builds a new project from the stored default. It clones DefaultProject, replaces the clone's
	''' display settings with a clone of DefaultObjectSettings.Project, then clears IsDirty so the
	''' fresh project does not count as modified. DefaultProject must not be Nothing here; the
	''' constructor creates one and LoadUserSettings replaces it.
	''' </summary>
	Public Function CreateDefaultProject() As Project
		Dim newproject As Project = DefaultProject.Clone
		newproject.DisplaySettings = DefaultObjectSettings.Project.Clone
		newproject.IsDirty = False

		Return newproject
	End Function
	Public Const WIREFRAME_FOLDER_PROPERTY_IDENTIFIER As String = "WireframeFolder"

	Private _wireframefolder As String
	Public Property WireframeFolder As String
		Get
			Return _wireframefolder
		End Get
		Set(value As String)
			If String.Equals(_wireframefolder, value) Then Exit Property
			_wireframefolder = value

			OnPropertyChanged(NameOf(WireframeFolder))
		End Set
	End Property
	Public Const STRING_MAP_PROPERTY_IDENTIFIER As String = "StringMap"

	''' <summary>
	''' Free-form string settings keyed by name and persisted in the user settings file. Entries
	''' with empty values are dropped on save, and entries with empty keys are skipped on load.
	''' </summary>
	Private _stringmap As Dictionary(Of String, String)
	Public ReadOnly Property StringMap() As Dictionary(Of String, String)
		Get
			Return _stringmap
		End Get
	End Property
	Public Const SIZE_MAP_PROPERTY_IDENTIFIER As String = "SizeMap"

	''' <summary>
	''' Per-key window layout holding a size, an integer index and a position, persisted in the
	''' local machine settings file. Keys must be unique, because loading adds entries with
	''' Dictionary.Add.
	''' </summary>
	Private _sizemap As Dictionary(Of String, Tuple(Of Size, Integer, Point))
	Public ReadOnly Property SizeMap() As Dictionary(Of String, Tuple(Of Size, Integer, Point))
		Get
			Return _sizemap
		End Get
	End Property
	Public Const RECENT_DOCUMENTS_PROPERTY_IDENTIFIER As String = "RecentDocuments"
	''' <summary>
	''' Recent projects list. LoadMRU assigns a new list instance, so a caller holding the old
	''' reference will not see reloaded entries.
	''' </summary>
	Private _recentdocuments As List(Of ProjectHeader)
	Public ReadOnly Property RecentDocuments As List(Of ProjectHeader)
		Get
			Return _recentdocuments
		End Get
	End Property

	Public Const RECENT_CALCULATORS_PROPERTY_IDENTIFIER As String = "RecentCalculators"
	''' <summary>
	''' Persisted in its own binary file by LoadRecentBreakCalculators and
	''' SaveRecentBreakCalculators, not in the user settings file.
	''' </summary>
	Private _recentcalculators As String

	Public Property RecentCalculators As String
		Get
			Return _recentcalculators
		End Get
		Set(value As String)
			If Not String.Equals(value, _recentcalculators) Then
				_recentcalculators = value
				OnPropertyChanged("RecentCalculators")
			End If
		End Set
	End Property
	Public Const VRD_DELTA_PROPERTY_IDENTIFIER As String = "VrdDelta"

	Private _vrdDelta As Double
	''' <summary>
	''' Starts at 0.25 in the constructor and is then overwritten from the user settings file. The
	''' equality check is an exact floating-point comparison.
	''' </summary>
	Public Property VrdDelta As Double
		Get
			Return _vrdDelta
		End Get
		Set(value As Double)
			If _vrdDelta = value Then Exit Property
			_vrdDelta = value

			OnPropertyChanged(NameOf(VrdDelta))
		End Set
	End Property
	Public Const FRAGMENTATION_MODEL_PROPERTY_IDENTIFIER As String = "FragmentationModel"

	Private _fragmentationmodel As String
	Public Property FragmentationModel As String
		Get
			Return _fragmentationmodel
		End Get
		Set(value As String)
			If String.Equals(_fragmentationmodel, value) Then Exit Property
			_fragmentationmodel = value

			OnPropertyChanged(NameOf(FragmentationModel))
		End Set
	End Property

	Public Const MODEL_TUNING_COEFFICENTS_PROPERTY_IDENTIFIER As String = "ModelTuningCoefficents"

	Private _modelTuningCoefficents As ModelTuningCoefficents
	Public Property ModelTuningCoefficents As ModelTuningCoefficents
		Get
			Return _modelTuningCoefficents
		End Get
		Set(value As ModelTuningCoefficents)
			If (_modelTuningCoefficents Is value) Then Exit Property
			_modelTuningCoefficents = value

			OnPropertyChanged(NameOf(ModelTuningCoefficents))
		End Set
	End Property
	Public Const SHOW_SETTING_IN_PROJECT_TREE_PROPERTY_IDENTIFIER As String = "ShowSettingInProjectTree"

	Private _showsettingfile As Boolean
	Public Property ShowSettingInProjectTree As Boolean
		Get
			Return _showsettingfile
		End Get
		Set(value As Boolean)
			If _showsettingfile = value Then Exit Property
			_showsettingfile = value

			OnPropertyChanged(NameOf(ShowSettingInProjectTree))
		End Set
	End Property

	Public Const REPORT_IMAGE_GALLERY_PROPERTY_IDENTIFIER As String = "ReportImageGallery"
	''' <summary>
	''' LoadUserSettings replaces this with a new collection, so handlers attached to the old
	''' collection before loading stay on the discarded instance.
	''' </summary>
	Private _reportimagegallary As ObservableCollectionWithElementPropertyChanged(Of GalleryImageItem)
	Public ReadOnly Property ReportImageGallery As ObservableCollectionWithElementPropertyChanged(Of GalleryImageItem)
		Get
			Return _reportimagegallary
		End Get
	End Property

	Public Const RIBBON_MINIMIZED_PROPERTY_IDENTIFIER As String = "RibbonMinimized"

	Private _ribbonminimized As Boolean
	Public Property RibbonMinimized As Boolean
		Get
			Return _ribbonminimized
		End Get
		Set(value As Boolean)
			If _ribbonminimized = value Then Return
			_ribbonminimized = value
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(RibbonMinimized)))
		End Set
	End Property
	''' <summary>
	''' Also recreated by each LoadUserSettings call, and filled only from files of version 12 or
	''' later.
	''' </summary>
	Private _legends As ObservableCollectionWithElementPropertyChanged(Of Legend)
	Public ReadOnly Property Legends As ObservableCollectionWithElementPropertyChanged(Of Legend)
		Get
			Return _legends
		End Get
	End Property
	Public Const ROOTFOLDER_PROPERTY_IDENTIFIER As String = "RootFolder"

	Private _rootfolder As String
	''' <summary>
	''' Starts at the default root folder. LoadUserSettings assigns the stored folder only if that
	''' directory still exists.
	''' </summary>
	Public Property RootFolder As String
		Get
			Return _rootfolder
		End Get
		Set(value As String)

			If _rootfolder.Equals(value) Then Exit Property
			_rootfolder = value

			OnPropertyChanged(NameOf(RootFolder))
		End Set
	End Property
	Public Const PROJECTFOLDER_PROPERTY_IDENTIFIER As String = "ProjectFolder"

	Private _projectfolder As String
	''' <summary>
	''' Starts at the default project folder path and, like RootFolder, is replaced on load only by
	''' a directory that exists.
	''' </summary>
	Public Property ProjectFolder As String
		Get
			Return _projectfolder
		End Get
		Set(value As String)

			If _projectfolder.Equals(value) Then Exit Property
			_projectfolder = value

			OnPropertyChanged(NameOf(ProjectFolder))
		End Set
	End Property
	Public Const PI_REPOSITORYPATH As String = "RepositoryPath"

	Private _repositorypath As String
	''' <summary>
	''' String.Compare treats Nothing as equal to Nothing, so replacing Nothing with Nothing raises
	''' no event. LoadUserSettings writes the backing field directly, so loading raises no
	''' notification for this property.
	''' </summary>
	Public Property RepositoryPath As String
		Get
			Return _repositorypath
		End Get
		Set(value As String)
			If String.Compare(_repositorypath, value) = 0 Then
				Exit Property
			End If
			_repositorypath = value
			OnPropertyChanged(NameOf(RepositoryPath))
		End Set
	End Property
	Public Const PI_DUMPCONVENTIONS As String = "DumpConventions"
	''' <summary>
	''' Angular conventions loaded from version 9+ user files. Each list falls back to the library
	''' defaults when the file holds none.
	''' </summary>
	Private _dumpConventions As List(Of UUBase.Common.Classes.AngularConverter)
	Public Property DumpConventions As List(Of UUBase.Common.Classes.AngularConverter)
		Get
			Return _dumpConventions
		End Get
		Set(value As List(Of UUBase.Common.Classes.AngularConverter))
			If value Is _dumpConventions Then Exit Property
			_dumpConventions = value
			OnPropertyChanged(NameOf(DumpConventions))
		End Set
	End Property
	Public Const PI_ROTATIONCONVENTIONS As String = "RotationConventions"
	Private _rotationConventions As List(Of UUBase.Common.Classes.AngularConverter)
	Public Property RotationConventions As List(Of UUBase.Common.Classes.AngularConverter)
		Get
			Return _rotationConventions
		End Get
		Set(value As List(Of UUBase.Common.Classes.AngularConverter))
			If value Is _rotationConventions Then Exit Property
			_rotationConventions = value
			OnPropertyChanged(NameOf(RotationConventions))
		End Set
	End Property

	Public Const PI_LICENSE As String = "License"
	Private _license As UUBase.Licensing.Entities.AegisLicense
	Public Property License As UUBase.Licensing.Entities.AegisLicense
		Get
			Return _license
		End Get
		Set(value As UUBase.Licensing.Entities.AegisLicense)
			If value Is _license Then Exit Property
			_license = value
			OnPropertyChanged(NameOf(License))
		End Set
	End Property

	''' <summary>
	''' True unless a designer license exists with Basic set. For example, no license at all gives
	''' True, a designer license with Basic = False gives True, and Basic = True gives False.
	''' </summary>
	Public ReadOnly Property ReadOnlyMode As Boolean
		Get
			Return License?.CurrentDesignerLicense Is Nothing OrElse Not License.CurrentDesignerLicense.Basic
		End Get
	End Property

	''' <summary>
	''' True when any one of AdvancedCosting, AdvancedIsosurface, Break, Comparisons or Fields is
	''' set. A Nothing license, or a license with no analyzer part, gives False. For example, if
	''' only Comparisons is set, the first test fails and the second returns True.
	''' </summary>
	Public ReadOnly Property HasAnalyzerLicense As Boolean
		Get
			Dim analyzerOption As UUBase.Licensing.Entities.AegisLicense.AnalyzerOptions = License?.CurrentAnalyzerLicense

			If analyzerOption Is Nothing Then Return False

			If License.CurrentAnalyzerLicense.AdvancedCosting OrElse License.CurrentAnalyzerLicense.AdvancedIsosurface OrElse License.CurrentAnalyzerLicense.Break Then
				Return True
			End If

			If License.CurrentAnalyzerLicense.Comparisons Then Return True

			Return License.CurrentAnalyzerLicense.Fields
		End Get
	End Property

	''' <summary>
	''' Stores the license through the License property, which raises PropertyChanged when the
	''' instance differs, then logs each designer and analyzer flag at debug level. A Nothing
	''' license is stored too and only logged.
	''' </summary>
	Public Sub SetLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense) Implements IGlobalSettings.SetLicense
		Logger.Debug("Setting license")
		Me.License = license

		If Not license Is Nothing Then
			If Not license.CurrentDesignerLicense Is Nothing Then
				Logger.Debug("Designer Basic = {CurrentDesignerBasic}", license.CurrentDesignerLicense.Basic)
				Logger.Debug("Designer BlockModelEvaluation = {CurrentDesignerBlockModelEvaluation}", license.CurrentDesignerLicense.BlockModelEvaluation)
				Logger.Debug("Designer BlockModelView = {CurrentDesignerBlockModelView}", license.CurrentDesignerLicense.BlockModelView)
			End If
			If Not license.CurrentAnalyzerLicense Is Nothing Then
				Logger.Debug("Analyser AdvancedCosting = {CurrentAnalyzerAdvancedCosting}", license.CurrentAnalyzerLicense.AdvancedCosting)
				Logger.Debug("Analyser AdvancedIsosurface = {CurrentAnalyzerAdvancedIsosurface}", license.CurrentAnalyzerLicense.AdvancedIsosurface)
				Logger.Debug("Analyser Break = {CurrentAnalyzerBreak}", license.CurrentAnalyzerLicense.Break)
				Logger.Debug("Analyser Comparisons = {CurrentAnalyzerComparisons}", license.CurrentAnalyzerLicense.Comparisons)
				Logger.Debug("Analyser Fields = {CurrentAnalyzerFields}", license.CurrentAnalyzerLicense.Fields)
			End If
		Else
			Logger.Debug("Give Aegis dual mode license")
		End If
		Logger.Debug("End = {Timestamp}")
	End Sub

	Public Const PI_LICENSE_SETTINGS As String = "LicenseSettings"

	Private _licenseSettings As Aegis.Licensing.AegisLicensingAdvancedSettings
	''' <summary>
	''' A new default object is created on first read when the field is Nothing, so the getter never
	''' returns Nothing. SaveAegisLicenseSettings relies on this when it packages the value.
	''' </summary>
	Public Property LicenseSettings As Aegis.Licensing.AegisLicensingAdvancedSettings Implements IGlobalSettings.LicenseSettings
		Get
			If _licenseSettings Is Nothing Then _licenseSettings = New Aegis.Licensing.AegisLicensingAdvancedSettings()
			Return _licenseSettings
		End Get
		Set(value As Aegis.Licensing.AegisLicensingAdvancedSettings)
			If value Is _licenseSettings Then Exit Property
			_licenseSettings = value
			OnPropertyChanged(NameOf(LicenseSettings))
		End Set
	End Property

	''' <summary>
	''' Starts as the default client/server license-settings path with its extension applied.
	''' Version 15 user files can replace it, and a blank stored value restores this default.
	''' </summary>
	Public Property LicenseSettingsFileLocation As String = IO.Path.ChangeExtension(ProjectConstants.ClientServerLicenseSettingsDefaultPath, ProjectConstants.ClientServerLicenseSettingsExtension) Implements IGlobalSettings.LicenseSettingsFileLocation
#End Region
#End Region

#Region "[Constructors]"

	''' <summary>
	''' All state is prepared by InitializeSettingsObjects, which also loads the settings files. An
	''' exception that LoadSettings does not catch aborts construction.
	''' </summary>
	Sub New()
		InitializeSettingsObjects()
	End Sub

	''' <summary>
	''' Creates and populates the various General settings objects for Aegis
	''' </summary>
	''' <remarks></remarks>
	Private Sub InitializeSettingsObjects()
		' Every field gets a default before LoadSettings runs, so a missing or partly read
		' settings file still leaves usable values rather than Nothing.
		_rootfolder = ProjectConstants.DefaultRootFolder
		_projectfolder = ProjectConstants.DefaultProjectFolderPath
		_default = New Project
		_defaultSettings = AllDefaultSettings.DefaultValue
		_recentdocuments = New List(Of ProjectHeader)
		_currencychar = CurrencyCharacterStatic

		_sizemap = New Dictionary(Of String, Tuple(Of Size, Integer, Point))
		_stringmap = New Dictionary(Of String, String)

		_fragmentationmodel = String.Empty
		_wireframefolder = ProjectConstants.DefaultWireFrameFolderPath

		_vrdDelta = 0.25

		_modelTuningCoefficents = New ModelTuningCoefficents
		_reportimagegallary = New ObservableCollectionWithElementPropertyChanged(Of GalleryImageItem)
		_legends = New ObservableCollectionWithElementPropertyChanged(Of Legend)

		_repositorypath = ProjectConstants.DefaultDatabasePath
		_dumpConventions = UUBase.Common.Classes.AngularConverter.GetDefaultDumpConventions
		_rotationConventions = UUBase.Common.Classes.AngularConverter.GetDefaultRotationConventions

		' The culture is applied before any settings are loaded or the active project is created.
		LoadLocaltionalizationSettings()
		' Dark is only the default; LoadUserSettings replaces it with the theme stored in the file
		' when one exists.
		_theme = Theme.Dark
		LoadSettings()
		' Assigned last, after the settings are loaded, and through the property so that the
		' project's idle handler is attached and its back-reference is set.
		ActiveProject = New Project
	End Sub

#End Region
#Region "[Localization]"
	''' <summary>
	''' Sets the UI culture according to the stored culture setting and applies it to the resources.
	''' </summary>
	''' <remarks></remarks>
	Private Sub LoadLocaltionalizationSettings()
		Try

			' An unknown culture name makes the CultureInfo constructor throw
			' CultureNotFoundException. The Catch below handles that by switching to the default
			' culture.
			Dim cult As String = LocalizationHelper.RetrieveCultureSetting
			Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(cult)

			ApplyCulture(cult)

			If cult = "en-US" Then
				DevComponents.DotNetBar.BarUtilities.UseGenericDefaultStringFormat = True
			End If
		Catch ex As Globalization.CultureNotFoundException
			Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ProjectConstants.DefaultCult)
			ApplyCulture(ProjectConstants.DefaultCult)
		End Try

		' Added on each call of this method; nothing in this class removes it.
		AddHandler DevComponents.DotNetBar.LocalizationKeys.LocalizeString, AddressOf LocalizationHelper.LocalizeDotNetBarStrings

		calmeZo.GlobalResources.Localizable.LocalizationManager.UpdateControls()
	End Sub

	''' <summary>
	''' Points all three resource classes at the same culture, so lookups in each return strings for
	''' that language.
	''' </summary>
	Private Shared Sub ApplyCulture(ByVal cult As String)
		My.Resources.UI_Strings.Culture = New Globalization.CultureInfo(cult)
		calmeZo.GlobalResources.Localizable.Forms.Main.HelpTab.Culture = New Globalization.CultureInfo(cult)
		calmeZo.GlobalResources.Localizable.Dialogs.Culture = New Globalization.CultureInfo(cult)
	End Sub

#End Region
#Region "[Settings Serialization]"
#Region "Recent Break Calculators"
	''' <summary>
	''' File layout: an Int32 version followed by one length-prefixed string.
	''' </summary>
	Private ReadOnly Property RecentBreakCalculatorsFile As String
		Get
			Return IO.Path.Combine(ProjectConstants.DefaultDesignerBreakFolderPath, "recent.dat")
		End Get
	End Property
	''' <summary>
	''' A missing file, or any exception while reading, leaves RecentCalculators as an empty string
	''' rather than Nothing.
	''' </summary>
	Public Sub LoadRecentBreakCalculators()

		If Not System.IO.File.Exists(RecentBreakCalculatorsFile) Then
			RecentCalculators = String.Empty
			Exit Sub
		End If

		Try
			Using aegis_settings_file_stream As New FileStream(RecentBreakCalculatorsFile, FileMode.Open)
				Dim binary_reader As New BinaryReader(aegis_settings_file_stream)

				Dim versionnum As Integer
				versionnum = binary_reader.ReadInt32

				calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(RECENT_BREAK_CALCULATORS_VERSION, versionnum, "Recent Break Calculator")
				RecentCalculators = binary_reader.ReadString
			End Using


		Catch ex As Exception
			RecentCalculators = String.Empty

		End Try


	End Sub
	Public Sub SaveRecentBreakCalculators()
		' Creates the folder first, then writes the same version-and-string layout that the loader
		' reads.
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(RecentBreakCalculatorsFile))
		Using aegis_settings_file_stream As New FileStream(RecentBreakCalculatorsFile, FileMode.OpenOrCreate)
			Dim binary_writer As New BinaryWriter(aegis_settings_file_stream)

			binary_writer.Write(RECENT_BREAK_CALCULATORS_VERSION)

			binary_writer.Write(RecentCalculators)


		End Using


	End Sub
#End Region
#Region "Loading"

	''' <summary>
	''' Loads the settings files (machine, user, recent projects, license settings and recent break workbooks).
	''' </summary>
	''' <remarks></remarks>
	Public Sub LoadSettings()
		' Each file is loaded in its own Try, so a bad file only costs its own settings. A machine
		' file that fails a version check or ends early is deleted, so the next run starts from
		' defaults and the next save writes a fresh file. Other exception types propagate out of
		' the constructor.
		Try
			LoadLocalMachineSettings(ProjectConstants.LocalMachineSettingsFile)
		Catch ex As VersionReadNotSupportedException
			IO.File.Delete(ProjectConstants.LocalMachineSettingsFile)
		Catch ex As calmeZo.Aegis.Base.Exceptions.NewerReleaseOfAegisException
			IO.File.Delete(ProjectConstants.LocalMachineSettingsFile)
		Catch ex As EndOfStreamException
			IO.File.Delete(ProjectConstants.LocalMachineSettingsFile)
		End Try

		Try
			' A version problem deletes the user file and immediately rewrites it from the values
			' in memory. An early end of file or any other exception only deletes it. Properties
			' already read before the failure keep their loaded values.
			LoadUserSettings(ProjectConstants.LocalUserSettingsFile)
		Catch ex As VersionReadNotSupportedException
			IO.File.Delete(ProjectConstants.LocalUserSettingsFile)
			SaveUserSettings(ProjectConstants.LocalUserSettingsFile)
		Catch ex As calmeZo.Aegis.Base.Exceptions.NewerReleaseOfAegisException
			IO.File.Delete(ProjectConstants.LocalUserSettingsFile)
			SaveUserSettings(ProjectConstants.LocalUserSettingsFile)
		Catch ex As EndOfStreamException
			IO.File.Delete(ProjectConstants.LocalUserSettingsFile)
		Catch ex As Exception
			IO.File.Delete(ProjectConstants.LocalUserSettingsFile)
		End Try


		Try
			' The JSON recent-projects file is preferred. Without it, the older binary cache is
			' read if present, then deleted, and its entries are written out as JSON, so later
			' runs take the first branch.
			If IO.File.Exists(ProjectConstants.LocalMRUFile) Then
				LoadMRU(ProjectConstants.LocalMRUFile)
			Else
				LoadLocalMRUCache(ProjectConstants.LocalMRUCacheFile)
				If IO.File.Exists(ProjectConstants.LocalMRUCacheFile) Then
					IO.File.Delete(ProjectConstants.LocalMRUCacheFile)
				End If
				SaveLocalMRU(ProjectConstants.LocalMRUFile)
			End If

		Catch ex As VersionReadNotSupportedException
			' Failures here delete only the binary cache, never the JSON file; JSON read errors
			' are handled inside LoadMRU.
			IO.File.Delete(ProjectConstants.LocalMRUCacheFile)
			' catch errors resulting from outdated or newer version of aegis
		Catch ex As NewerReleaseOfAegisException
			IO.File.Delete(ProjectConstants.LocalMRUCacheFile)
		Catch ex As EndOfStreamException
			IO.File.Delete(ProjectConstants.LocalMRUCacheFile)

		End Try

		Try
			' Any failure loading the license settings deletes that file, and LicenseSettings
			' keeps its current value.
			If IO.File.Exists(LicenseSettingsFileLocation) Then LoadAegisLicenseSettings(LicenseSettingsFileLocation)
		Catch ex As Exception
			IO.File.Delete(LicenseSettingsFileLocation)
		End Try
		' This call handles its own errors, so it runs whatever the outcomes above.
		LoadRecentBreakCalculators()

	End Sub

	''' <summary>
	''' Writes the machine, user, recent-projects and license files in that order, and each save
	''' creates its folder. Recent break calculators are not saved here. Exceptions are not caught,
	''' so a failure stops the later saves.
	''' </summary>
	Public Sub SaveSettings()
		SaveLocalMachineSettings(ProjectConstants.LocalMachineSettingsFile)
		SaveUserSettings(ProjectConstants.LocalUserSettingsFile)
		SaveLocalMRU(ProjectConstants.LocalMRUFile)
		SaveAegisLicenseSettings(LicenseSettingsFileLocation)
	End Sub

	''' <summary>
	''' Loads settings and data which is not stored in the project
	''' </summary>
	''' <param name="path">Path of the machine settings file.</param>
	''' <remarks></remarks>
	Public Sub LoadLocalMachineSettings(ByVal path As String)
		' File layout: version, entry count, then for each entry a key, width, height, index and,
		' from version 2 on, X and Y. Entries are added to the existing map rather than replacing
		' it.
		If Not IO.File.Exists(path) Then Exit Sub

		Using machine_settings_file As New FileStream(path, FileMode.Open)
			Dim reader As New BinaryReader(machine_settings_file)

			Dim version_num As Integer
			version_num = reader.ReadInt32
			calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(LOCAL_MACHINE_SETTINGS_VERSION, version_num, "Local Machine Settings")

			Dim count As Integer
			count = reader.ReadInt32

			For area As Integer = 1 To count
				Dim folder_name As String = reader.ReadString
				Dim width As Integer = reader.ReadInt32
				Dim height As Integer = reader.ReadInt32
				Dim index As Integer = reader.ReadInt32
				' Version 1 entries carry no position, so the point keeps this initial value.
				Dim pos As New Point(-555, -555)
				If version_num >= 2 Then
					pos.X = reader.ReadInt32
					pos.Y = reader.ReadInt32
				End If
				' Dictionary.Add throws ArgumentException for a key already in the map, and
				' LoadSettings does not catch that exception type for this file.
				_sizemap.Add(folder_name, New Tuple(Of Size, Integer, Point)(New Drawing.Size(width, height), index, pos))
			Next

		End Using
	End Sub
	''' <summary>
	''' Loads MRU Cache (recent projects)
	''' </summary>
	''' <param name="path">Path of the MRU cache file.</param>
	''' <remarks></remarks>
	Public Sub LoadLocalMRUCache(ByVal path As String)
		' Reads the older binary cache: version, count, then that many project headers. Each
		' header is read by ProjectHeader straight from the file stream, and the headers are
		' appended to _recentdocuments.
		If Not IO.File.Exists(path) Then Exit Sub

		Using mru_file As New FileStream(path, FileMode.Open)
			Dim reader As New BinaryReader(mru_file)

			Dim version_num As Int32
			version_num = reader.ReadInt32
			calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(MRU_CACHE_VERSION, version_num, "MRU Cache")

			Dim count As Int32
			count = reader.ReadInt32

			For area As Integer = 1 To count
				' The header reads from the FileStream itself, while the count came through the
				' BinaryReader. This works because ReadInt32 consumes exactly its four bytes
				' before the header code takes over.
				_recentdocuments.Add(New ProjectHeader(mru_file))
			Next

		End Using

	End Sub
	''' <summary>
	''' Replaces _recentdocuments with the list stored in the JSON file. Type names are read for
	''' objects and resolved through the custom serialization binder. After a failure the user sees
	''' a dialog and the file is moved aside while the previous list is kept. A Nothing result
	''' becomes an empty list, and a missing file leaves the list untouched.
	''' </summary>
	Public Sub LoadMRU(ByVal json_path As String)
		If IO.File.Exists(json_path) Then
			Dim settings As Newtonsoft.Json.JsonSerializerSettings = UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettings()
			settings.DateTimeZoneHandling = Newtonsoft.Json.DateTimeZoneHandling.Local
			settings.SerializationBinder = New Serialization.SerializationBinder()
			settings.TypeNameHandling = Newtonsoft.Json.TypeNameHandling.Objects

			Try
				_recentdocuments = UUBase.Common.Serialization.JSONHelper.DeserializeFromFile(Of List(Of ProjectHeader))(json_path, settings)
			Catch ex As Exception
				ShowEmailExceptionForm(json_path)
			End Try
			If _recentdocuments Is Nothing Then _recentdocuments = New List(Of ProjectHeader)
		End If

	End Sub

	''' <summary>
	''' Shows an error box with Continue and Email buttons, with Email as the default. Whatever the
	''' choice, it renames the unreadable file to a new unused name in the same folder, so the next
	''' start no longer finds the JSON file and rebuilds it. If Email was pressed, a message to the
	''' support address is generated with the renamed file attached.
	''' </summary>
	Public Sub ShowEmailExceptionForm(ByVal json_path As String)
		' The Email button returns this result. Its Button3 value is what the check further down
		' compares against, while Continue uses the box's standard close function.
		Dim emailAction = Function() New calmeZo.UI.Controls.Dialogs.CustomActionResult(True, calmeZo.UI.Controls.Modules.ButtonPressed.Button3)

		Dim buttons As New List(Of calmeZo.UI.Controls.Buttons.CustomButtonDefinition)
		buttons.Add(New calmeZo.UI.Controls.Buttons.CustomButtonDefinition(My.Resources.UI_Strings.str_Continue, calmeZo.UI.Controls.Dialogs.CustomMessageBox.CloseFunction))
		buttons.Add(New calmeZo.UI.Controls.Buttons.CustomButtonDefinition(My.Resources.UI_Strings.str_Email, AddressOf emailAction.Invoke))
		Dim result = calmeZo.UI.Controls.Dialogs.CustomMessageBox.Show(Nothing, My.Resources.UI_Strings.str_Error_Loading_Most_Recent_Used, My.Resources.UI_Strings.str_An_error_occurred_while_Aegis_was, calmeZo.UI.Controls.Modules.MessageType.Error, buttons, calmeZo.UI.Controls.Dialogs.CustomMessageBox.CloseFunction, Nothing, buttons(1), True, FormStartPosition.CenterScreen)

		Dim plainDirectory = My.Computer.FileSystem.GetParentPath(json_path)

		Dim plainFileName = UUBase.Common.files.Paths.GenerateNewFileName(plainDirectory, "AegisFileInvalid", ".txt")
		If My.Computer.FileSystem.FileExists(json_path) Then My.Computer.FileSystem.RenameFile(json_path, plainFileName)


		If result.Result = calmeZo.UI.Controls.Modules.ButtonPressed.Button3 Then 'email
			calmeZo.Utilities.Helpers.EmailHelper.GenerateEmail(ProjectConstants.SupportEmailAddress, "Problem loading Recent Projects", "An exception was encountered loading Aegis recent projects.  The file is attached.", My.Computer.FileSystem.CombinePath(plainDirectory, plainFileName))
		End If

	End Sub


	''' <summary>
	''' A missing file installs a fresh default settings object. A read or conversion failure is
	''' swallowed here, leaving the current LicenseSettings unchanged.
	''' </summary>
	Public Sub LoadAegisLicenseSettings(ByVal path As String)
		If Not IO.File.Exists(path) Then
			LicenseSettings = New Aegis.Licensing.AegisLicensingAdvancedSettings()
			Return
		End If

		Dim settings As Newtonsoft.Json.JsonSerializerSettings = UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettings()
		settings.DateTimeZoneHandling = Newtonsoft.Json.DateTimeZoneHandling.Local

		Dim datap As Serialization.AegisLicensingAdvancedSettingsDP
		Try
			datap = UUBase.Common.Serialization.JSONHelper.DeserializeFromFile(Of Serialization.AegisLicensingAdvancedSettingsDP)(path, settings)
			LicenseSettings = Serialization.AegisLicensingAdvancedSettingsDP.LoadFromDataPackage(datap)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Converts LicenseSettings to its data package and writes it as JSON with local time-zone
	''' handling, creating the folder first.
	''' </summary>
	Public Sub SaveAegisLicenseSettings(ByVal path As String)
		Dim settings As Newtonsoft.Json.JsonSerializerSettings
		settings = UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettings()
		settings.DateTimeZoneHandling = Newtonsoft.Json.DateTimeZoneHandling.Local
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
		UUBase.Common.Serialization.JSONHelper.SerializeToFile(Of Serialization.AegisLicensingAdvancedSettingsDP)(Serialization.AegisLicensingAdvancedSettingsDP.GetDataPackage(LicenseSettings), path, settings)
	End Sub


	''' <summary>
	''' The read order must match SaveUserSettings field for field. Fields added in later versions
	''' are guarded by version_num tests so older files still parse. The file is opened without
	''' sharing. Most values go through property setters, so PropertyChanged fires for each changed
	''' value.
	''' </summary>
	Public Sub LoadUserSettings(ByVal path As String)
		If Not IO.File.Exists(path) Then Exit Sub

		Using aegis_file_stream As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.None)

			Dim binary_reader As New BinaryReader(aegis_file_stream)

			Dim version_num As Integer
			version_num = binary_reader.ReadInt32

			VersionHelpers.CheckVersion(USER_SETTINGS_VERSION, version_num, "User Settings File")

			' Files below the minimum are closed and deleted here and the defaults are kept. The
			' Using block's later dispose of the closed stream is harmless.
			If version_num < MINIMUM_USER_SETTINGS_VERSION Then
				aegis_file_stream.Close()
				IO.File.Delete(path)
				Exit Sub
			End If

			Wireframe = binary_reader.ReadBoolean
			DrawSurface = binary_reader.ReadBoolean
			ShowBackfaceAsGray = binary_reader.ReadBoolean
			FragmentationModel = binary_reader.ReadString
			WireframeFolder = binary_reader.ReadString
			VrdDelta = binary_reader.ReadDouble
			CurrencyCharacter = binary_reader.ReadString
			' These three objects read their own data directly from the stream, after the
			' primitive fields read through the reader.
			DefaultProject = New Project(aegis_file_stream)
			Me.ModelTuningCoefficents = New ModelTuningCoefficents(aegis_file_stream)
			Me.Theme = New Theme(aegis_file_stream)
			RibbonMinimized = binary_reader.ReadBoolean

			Dim num_strings As Integer = binary_reader.ReadInt32
			_stringmap = New Dictionary(Of String, String)
			For i As Integer = 1 To num_strings
				Dim key As String = binary_reader.ReadString
				Dim value As String = binary_reader.ReadString
				' Entries with empty keys are skipped. A duplicate key would make Add throw, which
				' LoadSettings catches by deleting the file.
				If Not String.IsNullOrEmpty(key) Then
					_stringmap.Add(key, value)
				End If
			Next

			Dim folder As String
			folder = binary_reader.ReadString
			' Folders are taken only if they still exist on this machine; otherwise the
			' constructor defaults stay.
			If IO.Directory.Exists(folder) Then RootFolder = folder
			folder = binary_reader.ReadString
			If IO.Directory.Exists(folder) Then ProjectFolder = folder
			ShowSettingInProjectTree = binary_reader.ReadBoolean

			_reportimagegallary = New ObservableCollectionWithElementPropertyChanged(Of GalleryImageItem)
			_legends = New ObservableCollectionWithElementPropertyChanged(Of Legend)

			' load the report templates of each type, check if they already exist and if they don't add them and save them to their report folder
			Dim num_reports_of_type As Int32 = 0
			' The template blocks cover project (version 9+), ring set, blast and scenario
			' reports. Each stored template that is not already in the on-disk library of its type
			' is added and saved to that type's folder, then disposed. Current saves write zero
			' counts, so only files from older versions carry templates, and a count of 0 skips
			' loading the library.
			If version_num >= 9 Then
				num_reports_of_type = binary_reader.ReadInt32
				If num_reports_of_type > 0 Then
					Dim projectreportlibrary As ObservableCollectionWithElementPropertyChanged(Of Report) = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.ProjectReport, "", False)
					For i As Integer = 1 To num_reports_of_type
						Dim newreport As New Report(aegis_file_stream)
						If Not projectreportlibrary.Contains(newreport) AndAlso newreport.Type = Report.ReportType.ProjectReport Then
							projectreportlibrary.Add(newreport)
							ReportBinarySaveFactory.SaveFileToFolder(newreport, ProjectConstants.ProjectReportPath, ProjectConstants.ReportBinaryExtension, False)
						End If
						If newreport IsNot Nothing Then newreport.Dispose()
					Next
					projectreportlibrary.DisposeItemsAndClearList()
				End If
			End If

			num_reports_of_type = binary_reader.ReadInt32
			If num_reports_of_type > 0 Then
				Dim ringsetreportlibrary As ObservableCollectionWithElementPropertyChanged(Of Report) = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.RingSetReport, "", False)
				For i As Integer = 1 To num_reports_of_type
					Dim newreport As New Report(aegis_file_stream)
					If Not ringsetreportlibrary.Contains(newreport) AndAlso newreport.Type = Report.ReportType.RingSetReport Then
						ringsetreportlibrary.Add(newreport)
						ReportBinarySaveFactory.SaveFileToFolder(newreport, ProjectConstants.RingsetReportPath, ProjectConstants.ReportBinaryExtension, False)
					End If
					If newreport IsNot Nothing Then newreport.Dispose()
				Next
				ringsetreportlibrary.DisposeItemsAndClearList()
			End If

			num_reports_of_type = binary_reader.ReadInt32
			If num_reports_of_type > 0 Then
				Dim blastreportlibrary As ObservableCollectionWithElementPropertyChanged(Of Report) = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.BlastReport, "", False)
				For i As Integer = 1 To num_reports_of_type
					Dim newreport As New Report(aegis_file_stream)
					If Not blastreportlibrary.Contains(newreport) AndAlso newreport.Type = Report.ReportType.BlastReport Then
						blastreportlibrary.Add(newreport)
						ReportBinarySaveFactory.SaveFileToFolder(newreport, ProjectConstants.BlastReportPath, ProjectConstants.ReportBinaryExtension, False)
					End If
					If newreport IsNot Nothing Then newreport.Dispose()
				Next
				blastreportlibrary.DisposeItemsAndClearList()
			End If

			num_reports_of_type = binary_reader.ReadInt32
			If num_reports_of_type > 0 Then
				Dim allscenarioreportlibrary As ObservableCollectionWithElementPropertyChanged(Of Report) = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.ScenarioReport, "", False)
				For i As Integer = 1 To num_reports_of_type
					Dim newreport As New Report(aegis_file_stream)
					If Not allscenarioreportlibrary.Contains(newreport) AndAlso newreport.Type = 0 Then
						allscenarioreportlibrary.Add(newreport)
						ReportBinarySaveFactory.SaveFileToFolder(newreport, ProjectConstants.ScenarioReportPath, ProjectConstants.ReportBinaryExtension, False)
					End If
					If newreport IsNot Nothing Then newreport.Dispose()
				Next
				allscenarioreportlibrary.DisposeItemsAndClearList()
			End If

			' Slot-pattern block: a flag Int32, then a count and the patterns only when the flag
			' is positive. New patterns are saved to the slot pattern folder. The saver writes 0,
			' so this block is empty in current files.
			If binary_reader.ReadInt32 > 0 Then
				Dim list As ObservableCollectionWithElementPropertyChanged(Of SlotPattern) = ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews()

				Dim num_slot_patterns = binary_reader.ReadInt32

				For i As Integer = 1 To num_slot_patterns
					Dim newpattern As SlotPattern = SlotPattern.Read(aegis_file_stream)
					If Not list.Contains(newpattern) Then
						list.Add(newpattern)
						SlotSaveObjectFactory.SaveFileToFolder(newpattern, ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)
					End If
				Next
			End If

			' Version 11+ files store gallery items directly. Versions 8 to 10 store an image
			' report item, then an Int32, a name, a description and two images. The Int32 and the
			' images are read only to advance the stream, and the item is wrapped with its name
			' and description.
			If version_num >= 8 Then
				If version_num >= 11 Then
					Dim num_gallery_items As Integer = binary_reader.ReadInt32
					For i As Integer = 1 To num_gallery_items
						_reportimagegallary.Add(New GalleryImageItem(aegis_file_stream))
					Next
				Else
					Dim num_image_items As Integer = binary_reader.ReadInt32
					For i As Integer = 1 To num_image_items
						Dim imageitem As New ImageReportItem(aegis_file_stream)
						binary_reader.ReadInt32()
						Dim name As String = binary_reader.ReadString
						Dim description As String = binary_reader.ReadString
						binary_reader.ReadImage()
						binary_reader.ReadImage()
						_reportimagegallary.Add(New GalleryImageItem(New IReportItem() {imageitem}, name, description))
					Next
				End If
			End If

			If version_num >= 5 Then
				folder = binary_reader.ReadString
				' Taken only if the directory exists, and written to the field directly, so no
				' PropertyChanged is raised.
				If IO.Directory.Exists(folder) Then _repositorypath = folder
			End If

			If version_num >= 9 Then
				_dumpConventions = New List(Of UUBase.Common.Classes.AngularConverter)
				_rotationConventions = New List(Of UUBase.Common.Classes.AngularConverter)
				' The loop bound is evaluated once when the loop starts, so each count is read
				' from the stream exactly once, before its converters.
				For i As Integer = 1 To binary_reader.ReadInt32
					_dumpConventions.Add(New UUBase.Common.Classes.AngularConverter(aegis_file_stream))
				Next
				For i As Integer = 1 To binary_reader.ReadInt32
					_rotationConventions.Add(New UUBase.Common.Classes.AngularConverter(aegis_file_stream))
				Next
				' Empty lists fall back to library defaults, so the conventions are never left
				' empty after a version 9+ load.
				If _rotationConventions.Count = 0 Then _rotationConventions = UUBase.Common.Classes.AngularConverter.GetDefaultRotationConventions
				If _dumpConventions.Count = 0 Then _dumpConventions = UUBase.Common.Classes.AngularConverter.GetDefaultDumpConventions
			End If

			If version_num >= 12 Then
				For i As Integer = 1 To binary_reader.ReadInt32
					_legends.Add(New Legend(aegis_file_stream))
				Next
			End If

			' Only version 13 files carry this block: a flag, then JSON for the default project
			' display settings, which replaces DefaultObjectSettings.Project. Because AndAlso
			' short-circuits, the flag is read only when the version is 13.
			If version_num = 13 AndAlso binary_reader.ReadBoolean Then
				Dim displaydata = Serialization.ProjectDisplaySettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Serialization.ProjectDisplaySettingsDP)(binary_reader.ReadString, Serialization.SerializationBinder.SerializationSettings))
				DefaultObjectSettings.Project = displaydata
			End If

			' Version 14+ files hold a flag and then the JSON of all default settings, loaded into
			' the shared DefaultObjectSettings. As above, the flag is read only when the version
			' test passes.
			If version_num >= 14 AndAlso binary_reader.ReadBoolean Then
				Dim defaultsettings = Serialization.AllDefaultSettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Serialization.AllDefaultSettingsDP)(binary_reader.ReadString, Serialization.SerializationBinder.SerializationSettings))
				DefaultObjectSettings.Load(defaultsettings)
			End If

			If version_num >= 15 Then
				' A blank or whitespace-only stored path reverts to the default license-settings
				' location.
				LicenseSettingsFileLocation = binary_reader.ReadString
				If String.IsNullOrWhiteSpace(LicenseSettingsFileLocation) Then
					LicenseSettingsFileLocation = IO.Path.ChangeExtension(ProjectConstants.ClientServerLicenseSettingsDefaultPath, ProjectConstants.ClientServerLicenseSettingsExtension)
				End If
			End If
		End Using

	End Sub

	''' <summary>
	''' FileMode.Create truncates any old file. The method always writes the version 2 layout,
	''' positions included, which is what the loader expects for that version.
	''' </summary>
	Public Sub SaveLocalMachineSettings(ByVal path As String)
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))

		Using aegis_file_stream As New FileStream(path, FileMode.Create)
			Dim writer As New BinaryWriter(aegis_file_stream)
			writer.Write(LOCAL_MACHINE_SETTINGS_VERSION)
			writer.Write(_sizemap.Count)
			For Each sizemap As KeyValuePair(Of String, Tuple(Of Size, Integer, Point)) In _sizemap

				writer.Write(sizemap.Key)
				Dim properties = sizemap.Value
				writer.Write(properties.Item1.Width)
				writer.Write(properties.Item1.Height)
				writer.Write(properties.Item2)
				writer.Write(properties.Item3.X)
				writer.Write(properties.Item3.Y)

			Next

		End Using


	End Sub

	''' <summary>
	''' Writes the current-version layout that LoadUserSettings reads back. Any field added here
	''' needs a matching read guarded by a new version number.
	''' </summary>
	Public Sub SaveUserSettings(ByVal path As String)
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))

		Using aegis_file_stream As New FileStream(path, FileMode.Create, FileAccess.Write, FileShare.None)
			Dim binary_writer As New BinaryWriter(aegis_file_stream)
			binary_writer.Write(USER_SETTINGS_VERSION) ' version #
			binary_writer.Write(_wireframe)
			binary_writer.Write(_drawsurface)
			binary_writer.Write(_showbackfaceasgray)
			binary_writer.Write(_fragmentationmodel)
			binary_writer.Write(_wireframefolder)
			binary_writer.Write(_vrdDelta)
			binary_writer.Write(_currencychar)
			' Flushing pushes the bytes written through the writer to the stream before the
			' following objects write to the same stream directly, which keeps the file order
			' intact.
			binary_writer.Flush()


			_default.WriteToStream(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
			_modelTuningCoefficents.writeToStream(aegis_file_stream)
			_theme.writeToStream(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
			binary_writer.Write(_ribbonminimized)

			' Entries whose values are empty or Nothing are removed from the live map before
			' writing, so the count written matches the pairs that follow; this also changes
			' StringMap in memory. ToArray is needed because removing entries while enumerating
			' the dictionary would throw.
			Dim emptyEntries = _stringmap.Where(Function(e) String.IsNullOrEmpty(e.Value)).ToArray
			For Each entry In emptyEntries
				_stringmap.Remove(entry.Key)
			Next

			binary_writer.Write(_stringmap.Count)
			For Each stringpair In _stringmap
				binary_writer.Write(stringpair.Key)
				binary_writer.Write(stringpair.Value)

			Next


			binary_writer.Write(_rootfolder)
			binary_writer.Write(_projectfolder)
			binary_writer.Write(_showsettingfile)

			'this is no longer used in this version of Aegis, but to keep backwards compatibility, the empty set pieces are added.
			binary_writer.Write(0)
			binary_writer.Write(0)
			binary_writer.Write(0)
			binary_writer.Write(0)
			binary_writer.Write(0)

			' A Nothing collection is written as a zero count, so the reader's layout is the same
			' either way.
			If _reportimagegallary IsNot Nothing Then
				binary_writer.Write(_reportimagegallary.Count)
				binary_writer.Flush()

				For Each item As GalleryImageItem In _reportimagegallary
					item.WriteToStream(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
				Next
			Else
				binary_writer.Write(0)

			End If

			binary_writer.Write(_repositorypath)

			If Not _dumpConventions Is Nothing Then
				binary_writer.Write(_dumpConventions.Count)
				binary_writer.Flush()

				For Each item As UUBase.Common.Classes.AngularConverter In _dumpConventions
					item.Write(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
				Next
			Else
				binary_writer.Write(0)

			End If

			If Not _rotationConventions Is Nothing Then
				binary_writer.Write(_rotationConventions.Count)
				binary_writer.Flush()

				For Each item As UUBase.Common.Classes.AngularConverter In _rotationConventions
					item.Write(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
				Next
			Else
				binary_writer.Write(0)

			End If


			If Not _legends Is Nothing Then
				binary_writer.Write(_legends.Count)
				For Each item In _legends
					item.Write(aegis_file_stream, calmeZo.Aegis.Base.Version.MostRecent)
				Next
			Else
				binary_writer.Write(0)
			End If

			' Writes the flag that version 14+ readers check before reading the JSON string. The
			' version 13 display-settings block is not written, and the reader skips it because
			' the stored version is not 13.
			binary_writer.Write(Not DefaultObjectSettings Is Nothing)
			If Not DefaultObjectSettings Is Nothing Then
				Dim str As String = UUBase.Common.Serialization.JSONHelper.Serialize(Serialization.AllDefaultSettingsDP.GetDataPackage(DefaultObjectSettings), Serialization.SerializationBinder.SerializationSettings)
				binary_writer.Write(str)
			End If
			' Last field, read back only by version 15+ loaders.
			binary_writer.Write(LicenseSettingsFileLocation)
			binary_writer.Flush()

		End Using
	End Sub

	''' <summary>
	''' Writes the older binary recent-projects layout that LoadLocalMRUCache reads. SaveSettings
	''' writes JSON instead, through SaveLocalMRU.
	''' </summary>
	Public Sub SaveLocalMRUCache(ByVal path As String)
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))

		Using stream As New FileStream(path, FileMode.Create)

			Dim writer As New BinaryWriter(stream)
			writer.Write(MRU_CACHE_VERSION) ' version #

			If _recentdocuments IsNot Nothing Then
				writer.Write(_recentdocuments.Count)
				For Each header In _recentdocuments
					header.writeToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
				Next
			Else
				writer.Write(0)
			End If

		End Using

	End Sub
	''' <summary>
	''' Writes the whole recent-projects list as JSON using the default serializer settings,
	''' creating the folder first.
	''' </summary>
	Public Sub SaveLocalMRU(ByVal json_path As String)
		IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(json_path))

		Dim settings As Newtonsoft.Json.JsonSerializerSettings = UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettings()

		UUBase.Common.Serialization.JSONHelper.SerializeToFile(_recentdocuments, json_path, settings)
	End Sub


#End Region
#End Region


#Region "[Property Changed Handlers]"
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' Raises PropertyChanged with the given name. Most setters pass NameOf, so the names stay in
	''' step with the properties.
	''' </summary>
	Protected Sub OnPropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub
#End Region


End Class
