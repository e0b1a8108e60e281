Imports System.IO
Imports System.Resources
Imports DevComponents.DotNetBar
Imports calmeZo.GlobalResources

Public NotInheritable Class LocalizationHelper
	Public Const ENGLISH_LOCALIZATION As String = "en"
	Public Const SPANISH_LOCALIZATION As String = "es"
	Public Const RUSSIAN_LOCALIZATION As String = "ru"
	Public Const CHINESE_SIMPLIFIED_LOCALIZATION As String = "zh-Hans"
	Public Const DEFAULT_CULTURE = ENGLISH_LOCALIZATION

	''' <summary>
	''' Only these codes are accepted from either language file. Contains compares exactly and
	''' case-sensitively, so "ES" or "zh-hans" is rejected.
	''' </summary>
	Public Shared AvailableLocalizations As New List(Of String)({ENGLISH_LOCALIZATION,
																 SPANISH_LOCALIZATION,
																 RUSSIAN_LOCALIZATION,
															  CHINESE_SIMPLIFIED_LOCALIZATION})

	''' <summary>
	''' This function is used to return the previously set language localization
	'''  either from the saved user preference or, when none is saved, from the
	'''  installed language setting.
	''' 
	''' <para>
	''' If nothing valid exists then the language will be set to the default language
	'''  as defined by the DEFAULT_CULTURE constant.
	'''</para>
	''' 
	''' </summary>
	Public Shared Function RetrieveCultureSetting() As String
		Dim culture As String
		' A saved preference file takes priority. Because of ElseIf, if it exists but holds an
		' empty or unsupported value, the installed language file is not consulted and English is
		' returned.
		If File.Exists(ProjectConstants.DefaultLanguagePath) Then
			culture = ReadLanguagePreference(ProjectConstants.DefaultLanguagePath)
			If Not String.IsNullOrEmpty(culture) Then
				If AvailableLocalizations.Contains(culture) Then
					Return culture
				End If
			End If
		ElseIf File.Exists(ProjectConstants.InstalledLanguagePath) Then
			Dim installLocalization = ReadLanguagePreference(ProjectConstants.InstalledLanguagePath)
			If Not String.IsNullOrEmpty(installLocalization) Then
				If AvailableLocalizations.Contains(installLocalization) Then
					culture = installLocalization
					' Saving the installed language means later calls take the first branch and
					' stop reading the installed file.
					WriteLanguagePreference(culture, ProjectConstants.DefaultLanguagePath)
					Return installLocalization
				End If
			End If
		End If

		' This is reached when neither file yields a supported code.
		Return DEFAULT_CULTURE
	End Function


	''' <summary>
	''' Reads the localization from the specified file path
	''' </summary>
	''' <param name="file_path">Location of the language file</param>
	Public Shared Function ReadLanguagePreference(file_path As String) As String
		Dim text As String
		' A missing file gives String.Empty. An empty file gives Nothing from ReadLine. Callers
		' treat both as unset.
		If File.Exists(file_path) Then
			Using sr As StreamReader = New StreamReader(file_path)
				' Only the first line is read, without its line ending.
				text = sr.ReadLine()
			End Using
		Else
			Return String.Empty
		End If

		Return text

	End Function

	''' <summary>
	''' Writes the language localization to the specified file path location
	''' </summary>
	Public Shared Sub WriteLanguagePreference(culture_string As String, file_path As String)
		' An empty value is never written, so an existing preference cannot be blanked here.
		If String.IsNullOrEmpty(culture_string) Then
			Return
		End If
		'get and create directories
		Dim dirs As String = Path.GetDirectoryName(file_path)
		' FileStream does not create missing folders. This call does nothing if the folder already
		' exists.
		Directory.CreateDirectory(dirs)

		'write to file
		Using file_stream As FileStream = New FileStream(file_path, FileMode.Create)
			Dim uTF8Encoding = New System.Text.UTF8Encoding(False)
			Using sw As StreamWriter = New StreamWriter(file_stream, uTF8Encoding)
				sw.WriteLine(culture_string)
			End Using
		End Using
	End Sub

	''' <summary>
	''' Handles a Call back from DotNetBar to localize strings
	''' </summary>
	Public Shared Sub LocalizeDotNetBarStrings(sender As Object, e As LocalizeEventArgs)
		Select Case e.Key
			Case LocalizationKeys.ColorPickerDialogOKButton
				e.LocalizedValue = My.Resources.UI_Strings.str_OK
			Case LocalizationKeys.ColorPickerDialogCancelButton
				' Cancel text comes from the shared dialog resources rather than UI_Strings.
				e.LocalizedValue = Localizable.Dialogs.str_Cancel
			Case LocalizationKeys.ColorPickerDialogNewColorLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_New1
			Case LocalizationKeys.ColorPickerDialogCurrentColorLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Current1
			Case LocalizationKeys.ColorPickerStandardColorsLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Standard_Color
			Case LocalizationKeys.ColorPickerDialogCustomColorsLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Custom
			Case LocalizationKeys.ColorPickerDialogRedLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Red
			Case LocalizationKeys.ColorPickerDialogGreenLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Green
			Case LocalizationKeys.ColorPickerDialogBlueLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Blue
			Case LocalizationKeys.ColorPickerDialogStandardColorsLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Standard
			Case LocalizationKeys.ColorPickerTabStandard
				e.LocalizedValue = My.Resources.UI_Strings.str_Standard
			Case LocalizationKeys.ColorPickerTabCustom
				e.LocalizedValue = My.Resources.UI_Strings.str_Custom
			Case LocalizationKeys.ColorPickerMoreColorsMenuItem
				e.LocalizedValue = My.Resources.UI_Strings.str_More_Colors
			Case LocalizationKeys.ColorPickerCaption
				e.LocalizedValue = My.Resources.UI_Strings.str_Colors
			Case LocalizationKeys.ColorPickerDialogColorModelLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_Color_Model
			Case LocalizationKeys.ColorPickerDialogRgbLabel
				e.LocalizedValue = My.Resources.UI_Strings.str_RGB
			Case LocalizationKeys.SuperGridGroupByWaterMarkText
				e.LocalizedValue = My.Resources.UI_Strings.str_Drag_column_here_to_group_by_that
		End Select

		' Handled is set for every key, including keys not listed above.
		e.Handled = True
	End Sub
End Class
