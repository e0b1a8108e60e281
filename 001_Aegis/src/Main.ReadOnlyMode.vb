' Switches the main form into read-only mode and logs licensing status when the form is shown.
' Unsaved work is handled first: an automatic save runs when the theme enables it and the project
' has a location, otherwise the user is asked. A cancelled save or prompt aborts the switch and
' re-enables the two buttons. For the ElectronFree licence type the project is closed and the
' landing page reloaded. Other licence types mark the check-in flag and await the licence
' check-in.
Option Strict On

Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevExpress.Utils.Menu
Imports calmeZo.Aegis.UI
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Client
Imports calmeZo.UI.Controls.Modules
Imports ProjectTree
Imports UUBase
Imports Svg
Imports DevExpress.Utils
Imports Ionic.Zip
Imports Microsoft.Win32

Partial Public Class Main
	Inherits Office2007RibbonForm
	Implements IParentForm, INotifyPropertyChanged

#Region "Project Read Only Functionality"
	''' <summary>
	''' With force set, ReadOnlyModeOnStartup is also written to the licence settings, provided both
	''' myU and its LicenseSettings exist.
	''' </summary>
	Private Async Function Btn_read_only_ClickAsync(Optional force As Boolean = False) As Task
		Logger.Debug(My.Resources.MainForm.ReadOnlyModeRequested)
		' Both buttons are disabled before any dialog or await, and each early exit below turns
		' them back on. The completed path leaves them disabled.
		btn_read_only.Enabled = False
		btn_automatically_on_startup.Enabled = False
		' The automatic save needs a theme, AutomaticProjectSave switched on and a non-empty
		' project location. A new, never-saved project falls through to the prompt instead.
		If myU?.Theme IsNot Nothing AndAlso myU.Theme.AutomaticProjectSave AndAlso Not String.IsNullOrEmpty(myU.ActiveProject.Header.Location) Then
			If myU.Theme.AutomaticProjectSave Then
				Logger.Debug(My.Resources.MainForm.ReadOnlyModeChecksFirstIsAutomaticProjectSaveIsOn)
				Dim SaveResult = Me.SaveAs(False)
				' A save returning Cancel or none stops the switch before any licence step runs.
				If SaveResult = ButtonPressed.Cancel OrElse SaveResult = ButtonPressed.none Then
					btn_read_only.Enabled = True
					btn_automatically_on_startup.Enabled = True
					Exit Function
				End If
			End If
		Else
			Logger.Debug(My.Resources.MainForm.ReadOnlyModeCheckIfUserWantsToSaveFirst)
			Dim res As DialogResult = Me.HandlePendingChanges(My.Resources.UI_Strings.str_ReadOnlyModeSaveChanges, My.Resources.UI_Strings.str_ThereAreUnsavedChangesInYourProjectWouldYouLikeToSaveBeforeEnteringReadOnlyMode)
			' Yes saves first, Cancel aborts, and any other answer proceeds without saving.
			If res = Windows.Forms.DialogResult.Yes Then
				Logger.Debug(My.Resources.MainForm.ReadOnlyModeSaveAtUserRequest)
				Dim SaveResult = Me.SaveAs(False)
				If SaveResult = ButtonPressed.Cancel OrElse SaveResult = ButtonPressed.none Then
					btn_read_only.Enabled = True
					btn_automatically_on_startup.Enabled = True
					Exit Function
				End If
			ElseIf res = Windows.Forms.DialogResult.Cancel Then
				Logger.Debug(My.Resources.MainForm.ReadOnlyModeUserCancelled)
				btn_read_only.Enabled = True
				btn_automatically_on_startup.Enabled = True
				Exit Function
			Else
				Logger.Debug(My.Resources.MainForm.ReadOnlyModeUserDeclinedToSave)
				'nothing
			End If
		End If
		If myU IsNot Nothing AndAlso myU.LicenseSettings IsNot Nothing Then
			If force Then
				myU.LicenseSettings.ReadOnlyModeOnStartup = True
			End If
		End If
		Logger.Debug(My.Resources.MainForm.ReadOnlyModeCheckIfNeedsToClose)
		' Only ElectronFree closes and reloads locally. Every other licence type goes through the
		' client-server check-in.
		If Licensing.Managers.AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.ElectronFree Then
			Logger.Debug(My.Resources.MainForm.ReadOnlyModeAboutToClose)
			Me.CloseProjectUI()
			Me.LoadProjects(True)
		Else
			Logger.Debug(My.Resources.MainForm.ReadOnlyModeProceedsWithCheckIn)
			' The flag is set before the await, so it is already true while the check-in is
			' running.
			_ProjectCheckedOutMainForm = True
			Await Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)
		End If
		Logger.Debug(My.Resources.MainForm.ReadOnlyModeExitOK)

	End Function
#End Region



	Private Async Sub MainFormShowEvent(sender As Object, e As EventArgs) Handles MyBase.Shown
		Dim localWebServerStatus As calmeZo.Licensing.Common.Extensions.WebServerStatus
		Dim localRegistrationStatus As calmeZo.Licensing.Common.Extensions.RegistrationStatus
		Logger.Debug(My.Resources.MainForm.MainShowEventCalledMainFormAlreadyLoadedAndLicenseChecked)
		' The registration check starts only after the web server check completes. Both results
		' are used here only for logging.
		localWebServerStatus = Await calmeZo.Licensing.Client.Services.LicensingService.Client.CheckWebServerStatusAsync()
		localRegistrationStatus = Await calmeZo.Licensing.Client.Services.LicensingService.Client.CheckRegistrationAsync()
		Logger.Debug(My.Resources.MainForm.MainShowEventWebServerStatus, localWebServerStatus)
		Logger.Debug(My.Resources.MainForm.MainShowEventRegistrationStatus, localRegistrationStatus)

		'invoke back on the main thread:
		Me.Invoke(
			Sub()
			End Sub)
	End Sub

	''' <summary>Set while the licence is checked in for the switch to read-only mode.</summary>
	Private _ProjectCheckedOutMainForm As Boolean

	''' <summary>The open project closes without a save prompt (the switch asked before) and a new one takes its place.</summary>
	Private Sub CloseProjectUI()
		' The active MDI child is closed only when a StateManager exists. A default project then
		' replaces the active one, and the viewport is invalidated to repaint it.
		If StateManager IsNot Nothing Then StateManager.CloseParentForm(StateManager.getActiveMDIChildForm)
		myu.ActiveProject = myu.CreateDefaultProject()
		CadViewport.Invalidate()
	End Sub

	''' <summary>The landing page lists the projects to open; without reload an open landing page stays.</summary>
	Private Sub LoadProjects(reload As Boolean)
		' With reload False, an existing undisposed landing form is kept. With True, a new one is
		' created and gets its own FormClosed handler.
		If Not reload AndAlso myp IsNot Nothing AndAlso Not myp.IsDisposed Then Return
		myp = New LandingForm3(myu)
		AddHandler myp.FormClosed, AddressOf mys_closed
		Me.ShowChildForm(myp)
	End Sub

End Class
