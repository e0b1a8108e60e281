' Implements the main form's project-file commands and its preset and custom dock layouts. Open,
' recent-project, new and close all replace _GlobalSettings.ActiveProject, close the active child
' form and clear Lansaren credentials. Open and new first offer to save pending changes, and close
' does too unless settings are read-only. Save, save-as and the permission handler write the
' project in the most recent version, while save-a-copy writes a release the user picks. Loading
' and closing reset the dock layout, and each load moves the project's header to the front of
' ProjectHeaders.
Imports calmeZo.Lansaren.Protean.Actions
Imports calmeZo.Lansaren.Protean.Modules
Imports calmeZo.UI.Controls

Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Aegis.ScenarioManager
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base.Exceptions
Imports calmeZo.Aegis.Base.Versions
Imports calmeZo.Aegis.UI.Controls.Modules
Imports calmeZo.Data.Conversions.Pathfinder.StopeOptimizerIntegration
Imports calmeZo.Mouse
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Serialization.Binary
Imports Lansaren.Api.Services
Imports Lansaren.Data.Models


''' <summary>
''' Main form, containing the entire Ribbon tree.
''' </summary>
Partial Public Class Main
  Inherits DevComponents.DotNetBar.Office2007RibbonForm
  Implements IParentForm, INotifyPropertyChanged
  '***********************GLOBAL VARIABLES****************************


  '***************************************************************

  '********************************DOCKABLE WINDOWS VARIABLES****************************************

  Private ProjectHeaders As BindingList(Of ProjectHeader)

  ''' <summary>
  ''' Every preset closes all dock containers, then reopens the project window on the left at Bar1's
  ''' width before placing the rest. Each OpenDockContainerBeside call is anchored to an item opened
  ''' earlier in the same case, so the lines within a case must keep their order. An enum value with
  ''' no case leaves the layout unchanged.
  ''' </summary>
  Public Sub DisplayPresetConfiguration(configuration As DisplayConfigurations)
    Select Case configuration
      Case DisplayConfigurations.View1
        DotNetBarManager1.CloseAllDockContainerItems()
        ' Only a width is given here; the height is 0.
        DotNetBarManager1.OpenDockContainerDockSite(ProjectDockableWindow, eDockSide.Left, New Size(GetProjectWindowWidth(), 0))
        DotNetBarManager1.OpenDockContainerDockSite(myViewportDockItem, eDockSide.Document, New Size())
      Case DisplayConfigurations.View2
        DotNetBarManager1.CloseAllDockContainerItems()
        DotNetBarManager1.OpenDockContainerDockSite(ProjectDockableWindow, eDockSide.Left, New Size(GetProjectWindowWidth(), 0))
        DotNetBarManager1.OpenDockContainerDockSite(myViewportDockItem, eDockSide.Document, New Size())
        DotNetBarManager1.OpenDockContainerBeside(myHoleLayoutDockItem, myViewportDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myHoleGridDockItem, myHoleLayoutDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myChargeGridDockItem, myHoleGridDockItem, eDockSide.Bottom, 0)
      Case DisplayConfigurations.View3
        DotNetBarManager1.CloseAllDockContainerItems()
        DotNetBarManager1.OpenDockContainerDockSite(ProjectDockableWindow, eDockSide.Left, New Size(GetProjectWindowWidth(), 0))
        DotNetBarManager1.OpenDockContainerBeside(myPrimingPointGridDockItem, ProjectDockableWindow, eDockSide.Bottom, 0)
        DotNetBarManager1.OpenDockContainerDockSite(myViewportDockItem, eDockSide.Document, New Size())
        DotNetBarManager1.OpenDockContainerBeside(myHoleLayoutDockItem, myViewportDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myHoleGridDockItem, myHoleLayoutDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myChargeGridDockItem, myHoleGridDockItem, eDockSide.Bottom, 0)
        DotNetBarManager1.OpenDockContainerBeside(myStopeLayoutTableDockItem, myViewportDockItem, eDockSide.Bottom, 50)
      Case DisplayConfigurations.View4
        DotNetBarManager1.CloseAllDockContainerItems()
        DotNetBarManager1.OpenDockContainerDockSite(ProjectDockableWindow, eDockSide.Left, New Size(GetProjectWindowWidth(), 0))
        DotNetBarManager1.OpenDockContainerDockSite(myViewportDockItem, eDockSide.Document, New Size())
        ' This bottom pane is given a height of 300 and no width, and the plan and long-section
        ' views are then placed beside it.
        DotNetBarManager1.OpenDockContainerDockSite(myStopeLayoutTableDockItem, eDockSide.Bottom, New Size(0, 300))
        DotNetBarManager1.OpenDockContainerBeside(myPlanViewDockItem, myStopeLayoutTableDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myLongSectionDockItem, myStopeLayoutTableDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myPrimingPointGridDockItem, ProjectDockableWindow, eDockSide.Bottom, 0)
        DotNetBarManager1.OpenDockContainerBeside(myHoleLayoutDockItem, myViewportDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myHoleGridDockItem, myHoleLayoutDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myChargeGridDockItem, myHoleGridDockItem, eDockSide.Bottom, 0)
      Case DisplayConfigurations.View5
        DotNetBarManager1.CloseAllDockContainerItems()
        DotNetBarManager1.OpenDockContainerDockSite(ProjectDockableWindow, eDockSide.Left, New Size(GetProjectWindowWidth(), 0))
        ' View5 puts the hole layout in the document area and does not open the 3D viewport.
        DotNetBarManager1.OpenDockContainerDockSite(myHoleLayoutDockItem, eDockSide.Document, New Size())
        DotNetBarManager1.OpenDockContainerBeside(myStopeLayoutTableDockItem, myHoleLayoutDockItem, eDockSide.Bottom, 0)
        DotNetBarManager1.OpenDockContainerBeside(myPlanViewDockItem, myStopeLayoutTableDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myLongSectionDockItem, myStopeLayoutTableDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myHoleGridDockItem, myHoleLayoutDockItem, eDockSide.Right, 0)
        DotNetBarManager1.OpenDockContainerBeside(myChargeGridDockItem, myHoleGridDockItem, eDockSide.Bottom, 0)
    End Select
  End Sub

#Region "CustomView Events"

  ''' <summary>
  ''' Offers a generated key as the default name, which the user may edit. An empty or cancelled
  ''' entry saves nothing, and a name that is already taken is rejected with a message.
  ''' </summary>
  Private Sub CustomViewSaveButton_Click(sender As System.Object, e As System.EventArgs) Handles CustomViewSaveButton.Click
    Dim customViewName As String = String.Empty
    customViewName = CustomViewProvider.GenerateUniqueKey()

    customViewName = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_name_for_the_custom_view, My.Resources.UI_Strings.str_Aegis_Custom_View, customViewName, False)
    If String.IsNullOrEmpty(customViewName) Then
      Exit Sub
    End If

    If Not CustomViewProvider.IsKeyUnique(customViewName) Then
      MessageBox.Show(Me, My.Resources.UI_Strings.str_Custom_Views_require_unique_names)
      Exit Sub
    End If

    ' LayoutDefinition is the dock arrangement currently on screen, so the custom view restores
    ' exactly what was showing when it was saved.
    Dim xml = DotNetBarManager1.LayoutDefinition
    CustomViewProvider.Add(customViewName, xml)
  End Sub

  Private Sub CustomViewDeleteButton_Click(sender As System.Object, e As System.EventArgs) Handles CustomViewDeleteButton.Click
    ' The button is disabled because the item it acted on has just been removed.
    CustomViewProvider.DeleteSelectedItem()
    CustomViewDeleteButton.Enabled = False
  End Sub
#End Region

  ''' <summary>
  ''' Re-centres _child when the form it was centred over closes. A missing or disposed child is
  ''' skipped, because a disposed form cannot be repositioned.
  ''' </summary>
  Private Sub CenteredFormClosed(sender As System.Object, e As System.EventArgs)
    If _child Is Nothing Then
      Return
    End If

    If _child.IsDisposed Then
      Return
    End If

    _child.Center()
  End Sub

  Private Sub SaveProjectAs()
    SaveAs(True)
  End Sub

  ''' <summary>
  ''' A project with a Location is saved in place unless forceSaveAs is set. Otherwise the user
  ''' picks a file, and a cancelled dialog returns No without saving. For example, a new project has
  ''' an empty Location, so even a plain Save goes through the file dialog. A permission failure on
  ''' either path returns whatever the user chose in
  ''' HandleUnauthorizedAccessExceptionForSaveOperation.
  ''' </summary>
  Private Function SaveAs(Optional forceSaveAs As Boolean = False) As ButtonPressed
    Try
      If Not String.IsNullOrEmpty(_GlobalSettings.ActiveProject.Header.Location) Then
        If Not forceSaveAs Then
          _GlobalSettings.ActiveProject.Save(calmeZo.Aegis.Base.Version.MostRecent)

          Return ButtonPressed.OK
        End If
      End If

      Dim FileName = ProjectFileDialogs.PromptUserToSaveProject(Me, _GlobalSettings.ActiveProject)
      If String.IsNullOrEmpty(FileName) Then
        Return ButtonPressed.No
      End If

      _GlobalSettings.ActiveProject.saveAs(FileName, calmeZo.Aegis.Base.Version.MostRecent)
    Catch ex As UnauthorizedAccessException
      Return HandleUnauthorizedAccessExceptionForSaveOperation(ex)
    End Try

    Return ButtonPressed.OK
  End Function

  ''' <summary>
  ''' Shows the permission error with Save As, open-file-location and Cancel buttons. saveAsAction
  ''' runs inside the message box and stores the chosen file in the captured saveAsPath. A cancelled
  ''' file dialog makes the box return Cancel, so the project is written only when the result is
  ''' SaveAs. A second UnauthorizedAccessException from that write is not caught here.
  ''' </summary>
  Private Function HandleUnauthorizedAccessExceptionForSaveOperation(ex As UnauthorizedAccessException) As ButtonPressed
    Dim projectFilePath = _GlobalSettings.ActiveProject.Header.FilePath
    Dim saveAsPath = String.Empty

    ' The resource string receives a line break as its first argument and the exception text as
    ' its second.
    Dim messageText = String.Format(My.Resources.UI_Strings.str_Cannot_save_the_project_insufficient_permissions, Environment.NewLine, ex.Message)

    Dim saveAsAction = Function() As CustomActionResult
                         saveAsPath = ProjectFileDialogs.PromptUserToSaveProject(Me, _GlobalSettings.ActiveProject)
                         Return New CustomActionResult With {.Result = If(String.IsNullOrEmpty(saveAsPath), ButtonPressed.Cancel, ButtonPressed.SaveAs)}
                       End Function

    Dim action = CustomMessageBox.ShowCustomButtonAndOpenFileLocationAndCancel(
      Me, My.Resources.UI_Strings.str_Unauthorized_Access, messageText, projectFilePath,
      My.Resources.UI_Strings.str_Save_As, saveAsAction)

    If action.Result = ButtonPressed.SaveAs Then
      _GlobalSettings.ActiveProject.saveAs(saveAsPath, calmeZo.Aegis.Base.Version.MostRecent)
    End If

    Return action.Result
  End Function

  ''' <summary>
  ''' Reached from the menu item and from Shortcut2. Nothing happens when settings are missing or
  ''' read-only.
  ''' </summary>
  Private Sub saveProjectMainMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles saveProjectMainMenuItem.Click, Shortcut2.Click
    If _GlobalSettings Is Nothing OrElse _GlobalSettings.ReadOnlyMode Then
      Exit Sub
    End If

    SaveAs()
  End Sub

  Private Sub saveAsProjectMainMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles saveProjectAsMainMenuItem.Click
    If _GlobalSettings Is Nothing OrElse _GlobalSettings.ReadOnlyMode Then
      Exit Sub
    End If

    SaveProjectAs()
  End Sub

  ''' <summary>
  ''' The user picks a release first and then a file, and cancelling either step saves nothing. A
  ''' permission failure only shows an error, without the Save As retry offered by SaveAs.
  ''' </summary>
  Private Sub btn_save_a_copy_Click(sender As System.Object, e As System.EventArgs) Handles _
    btn_save_a_copy.Click

    Dim FileName As String = Nothing

    Try
      Dim selectedItem As Object = DialogFactory.ComboMessageDialog(Releases.All().ToArray(),
        My.Resources.UI_Strings.str_saving_as_an_older_version_of_aegis_will_result, My.Resources.UI_Strings.str_version_label, My.Resources.UI_Strings.str_save_a_copy)
      If selectedItem Is Nothing Then
        Return
      End If

      FileName = ProjectFileDialogs.PromptUserToSaveProject(Me, _GlobalSettings.ActiveProject)
      If String.IsNullOrEmpty(FileName) Then
        Exit Sub
      End If

      ' If the chosen item is not an AegisRelease, the method ends after the file prompt without
      ' writing anything.
      Dim selectedVersion = TryCast(selectedItem, AegisRelease)
      If selectedVersion Is Nothing Then
        Exit Sub
      End If

      _GlobalSettings.ActiveProject.SaveACopy(FileName, selectedVersion.Version)
    Catch ex As UnauthorizedAccessException
      Dim message = String.Format(My.Resources.UI_Strings.str_Cannot_save_the_project_insufficient_permissions,
        Environment.NewLine, ex.Message)
      CustomMessageBox.ShowOk(Me, My.Resources.UI_Strings.str_Unauthorized_Access, message, MessageType.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the default project from the Clone() of the active project. It strips CAD entities,
  ''' meshes and paths, the stope outline, the reference line and all scenarios, then resets the Id
  ''' and description before persisting settings.
  ''' </summary>
  Private Sub SaveAllSettingsMainMenuItem_Click(sender As System.Object, e As System.EventArgs) _
    Handles SaveAllSettingsMainMenuItem.Click
    _GlobalSettings.DefaultProject = _GlobalSettings.ActiveProject.Clone()
    _GlobalSettings.DefaultProject.CADEntities.Clear()
    _GlobalSettings.DefaultProject.CADMeshes.Clear()
    _GlobalSettings.DefaultProject.CADPaths.Clear()
    _GlobalSettings.DefaultProject.Scenarios.Clear()
    ' One new scenario is added and made active, so the default project keeps an active scenario
    ' after the list is cleared.
    _GlobalSettings.DefaultProject.Scenarios.Add(New Scenario())
    _GlobalSettings.DefaultProject.ActiveScenario = _GlobalSettings.DefaultProject.Scenarios(0)
    _GlobalSettings.DefaultProject.DefaultStopeOutline = Nothing
    _GlobalSettings.DefaultProject.ReferenceLine = Nothing
    _GlobalSettings.DefaultProject.Header.Id = My.Resources.UI_Strings.str_New_Project
    _GlobalSettings.DefaultProject.Header.Description = String.Empty

    _GlobalSettings.SaveSettings()
    CadViewport.Invalidate()
  End Sub

  ''' <summary>
  ''' Reached from the menu item and from Shourtcut1. The save-changes prompt appears only when
  ''' settings exist and are not read-only, and Cancel there stops the whole command. The active
  ''' child form is closed before the file dialog, so it stays closed even if the dialog is
  ''' cancelled.
  ''' </summary>
  Private Sub openProjectMainMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles openProjectMainMenuItem.Click, Shourtcut1.Click
    If _GlobalSettings IsNot Nothing AndAlso Not _GlobalSettings.ReadOnlyMode Then
      If HandlePendingChangesOnProjectExit(My.Resources.UI_Strings.str_Open_Existing_Project_Save_Current, My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to) = Windows.Forms.DialogResult.Cancel Then
        Exit Sub
      End If
    End If

    If Not StateManager Is Nothing Then
      StateManager.CloseParentForm(StateManager.getActiveMDIChildForm)
    End If

    ' The open dialog starts from the current project's location.
    Dim FileName As String = ProjectFileDialogs.PromptUserToOpenProject(Me, _GlobalSettings.ActiveProject.Header.Location)
    If String.IsNullOrEmpty(FileName) Then
      Exit Sub
    End If
    HandleLoadProjectFile(FileName)
  End Sub

  ''' <summary>
  ''' A path that no longer exists does nothing and shows no message. If LoadFromFile throws,
  ''' ActiveProject, the layout, the recent list and the credentials all keep their previous state,
  ''' because every later step comes after that call returns.
  ''' </summary>
  Private Sub HandleLoadProjectFile(FileName As String)
    Try
      If File.Exists(FileName) Then

        _GlobalSettings.ActiveProject = Project.LoadFromFile(FileName, Me, _GlobalSettings)
        ApplyDefaultDockManagerLayout()

        ' The new header goes to the front of the list, and any older entry with the same Id and
        ' Location is removed after it.
        ProjectHeaders.Insert(0, _GlobalSettings.ActiveProject.Header)

        'Remove the item if it exists
        For i = ProjectHeaders.Count - 1 To 1 Step -1
          If ProjectHeaders(i).Id = _GlobalSettings.ActiveProject.Header.Id AndAlso ProjectHeaders(i).Location = _GlobalSettings.ActiveProject.Header.Location Then
            ProjectHeaders.RemoveAt(i)
          End If
        Next

        ' Credentials are cleared only after a successful load, so they belong to the previous
        ' project.
        If LansarenService.AuthenticationService.IsAuthenticated Then
          LansarenService.AuthenticationService.ClearCredentials()
        End If
      End If
    Catch ex As NewerReleaseOfAegisException
      CustomMessageBox.ShowOk(Me, calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project,
        String.Format(calmeZo.GlobalResources.Localizable.Common.str_Project_saved_in_newer_version_of_Aegis,
          ex.ReleaseName), MessageType.Error)
    Catch ex As VersionReadNotSupportedException
      ' The message reports the object that failed and the version number read from the file.
      Dim message = String.Format(calmeZo.GlobalResources.Localizable.Common.str_Unsupported_version, ex.ObjectName, ex.VersionRead)
      CustomMessageBox.ShowOk(Me, calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project, message, MessageType.Error)
    Catch ex As Exception
      ' Any other failure shows its own exception message.
      MessageBox.Show(Me, ex.Message, My.Resources.UI_Strings.str_Cannot_Open_Project, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' As with open, a Cancel answer to the save prompt abandons the new project. Credentials are
  ''' cleared and the active child form is closed before the active project is replaced.
  ''' </summary>
  Private Sub newProjectMainMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles newProjectMainMenuItem.Click
    If _GlobalSettings IsNot Nothing AndAlso
           Not _GlobalSettings.ReadOnlyMode Then
      If HandlePendingChangesOnProjectExit(My.Resources.UI_Strings.str_New_Project_Save_Changes, My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to) = Windows.Forms.DialogResult.Cancel Then
        Exit Sub
      End If
    End If

    If LansarenService.AuthenticationService.IsAuthenticated Then
      LansarenService.AuthenticationService.ClearCredentials()
    End If

    If Not StateManager Is Nothing Then
      StateManager.CloseParentForm(StateManager.getActiveMDIChildForm)
    End If

    _GlobalSettings.ActiveProject = _GlobalSettings.CreateDefaultProject()
    _GlobalSettings.ActiveProject.Header.Description = String.Empty
    ' An empty Location makes the next Save go through the file dialog in SaveAs instead of saving
    ' in place.
    _GlobalSettings.ActiveProject.Header.Location = String.Empty

    ' The new project's form refreshes the automatic menu and the viewport when it closes, through
    ' ProjectFormClosed.
    Dim projectForm = New ProjectForm5(_GlobalSettings, True)
    AddHandler projectForm.FormClosed, AddressOf ProjectFormClosed
    ShowChildForm(projectForm)

    Ribbon1.SelectedRibbonTabItem = WireframesRibbonTabItem
    CadViewport.Invalidate()
  End Sub

  Private Sub CloseProjectMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseProjectMenuItem.Click
    ' Starts as True, so a close with missing or read-only settings proceeds without asking.
    ' Otherwise any answer except Cancel lets the close go ahead.
    Dim closeHasOccoured As Boolean = True

    If Not _GlobalSettings Is Nothing AndAlso
           Not _GlobalSettings.ReadOnlyMode Then
      closeHasOccoured = (HandlePendingChangesOnProjectExit(My.Resources.UI_Strings.str_Close_Project_Save_Changes, My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to) <> Windows.Forms.DialogResult.Cancel)
    End If

    If closeHasOccoured Then

      If LansarenService.AuthenticationService.IsAuthenticated Then
        LansarenService.AuthenticationService.ClearCredentials()
      End If

      If Not StateManager Is Nothing Then
        StateManager.CloseParentForm(StateManager.getActiveMDIChildForm)
      End If

      ' The closed project is replaced by a fresh default with no description or location, so the
      ' form always has an active project.
      _GlobalSettings.ActiveProject = _GlobalSettings.CreateDefaultProject()
      _GlobalSettings.ActiveProject.Header.Description = ""
      _GlobalSettings.ActiveProject.Header.Location = String.Empty

      CadViewport.Invalidate()
      Ribbon1.SelectedRibbonTabItem = WireframesRibbonTabItem
      ' The dock layout is reset only when the close actually happened.
      ApplyDefaultDockManagerLayout()
    End If
  End Sub

  Private Sub ImportWireframesButton_Click(sender As System.Object, e As System.EventArgs) Handles ImportWireframesButton.Click
    ShowChildForm(New ImportWireframes(_GlobalSettings, CadViewport))
  End Sub

  ''' <summary>
  ''' Each recent-project menu item carries its file path in Tag. It is loaded without the
  ''' pending-changes prompt that the open command shows.
  ''' </summary>
  Private Sub RecentProjectClicked(sender As System.Object, e As System.EventArgs)
    Dim item = DirectCast(sender, DevComponents.DotNetBar.BaseItem)
    HandleLoadProjectFile(item.Tag.ToString)
  End Sub

  Private Sub btnApplicationExit_Click(sender As System.Object, e As System.EventArgs) Handles btnApplicationExit.Click
    ' Exiting goes through RequestExit, which receives this click's sender and arguments.
    RequestExit(sender, e)
  End Sub

  ''' <summary>Width the project window opens with on the left: the width it had.</summary>
  Private Function GetProjectWindowWidth() As Integer
    Return Bar1.Width
  End Function

  ''' <summary>Once the new project's properties are closed, the views and the automatic-behaviour menu follow the project.</summary>
  Private Sub ProjectFormClosed(sender As Object, e As FormClosedEventArgs)
    UpdateAutomaticMenu()
    CadViewport.Invalidate()
  End Sub

  Private Sub btnApplicationPreferences_Click(sender As Object, e As EventArgs) Handles btnApplicationPreferences.Click
    ShowChildForm(New Preferences(_GlobalSettings))
  End Sub

End Class
