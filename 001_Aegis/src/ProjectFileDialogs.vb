Option Explicit On
Option Strict On
Option Compare Binary
Option Infer Off

Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls
Imports UUBase

''' <summary>
''' File management dialogs.
''' </summary>
Public NotInheritable Class ProjectFileDialogs
  ''' <summary>
  ''' The private constructor stops instantiation, so the class is used only through its shared
  ''' members.
  ''' </summary>
  Private Sub New()

  End Sub

  ''' <summary>
  ''' Prompts user to choose a Project file to load.
  ''' </summary>
  ''' <param name="parent">A <see cref="Form"/> to which the open file dialog will be modal.</param>
  ''' <param name="initial_directory">The initial location where the user will look for projects.</param>
  ''' <returns>Returns path to Project file. Will return null if user press cancel.</returns>
  Public Shared Function PromptUserToOpenProject(parent As Form,
                                                 initial_directory As String) As String
    Dim file_path As String
    ' The dialog filter comes from formatting the project resource string with the project file
    ' extension, so only files with that extension are listed.
    file_path = Common.UserPrompts.OpenFileDialogPrompt(parent,
                                                        My.Resources.UI_Strings.str_Select_calmeZo_Aegis_Project_File,
                                                        String.Format(My.Resources.UI_Strings.str_calmeZo_Aegis_Project,
                                                                      ProjectConstants.ProjectFileExtension),
                                                        initial_directory)
    PromptUserToOpenProject = file_path
  End Function

  ''' <summary>
  ''' Prompts user to save a Project file.
  ''' </summary>
  ''' <param name="parent">The parent form.</param>
  ''' <param name="initial_directory">The initial directory</param>
  ''' <param name="file_name">Initial file name</param>
  ''' <returns>Returns path to save Project file to. Will return null if user press cancel.</returns>
  Public Shared Function PromptUserToSaveProject(parent As Form,
                                                 initial_directory As String,
                                                 file_name As String) As String
    Dim file_path As String
    file_path = Common.UserPrompts.SaveFileDialogPrompt(parent,
                                                        My.Resources.UI_Strings.str_Select_calmeZo_Aegis_Project_File_Name,
                                                        String.Format(My.Resources.UI_Strings.str_calmeZo_Aegis_Project,
                                                                      ProjectConstants.ProjectFileExtension),
                                                        file_name, initial_directory)
    Return file_path
  End Function

  ''' <summary>
  ''' Prompts user for where to save Project file.
  ''' </summary>
  ''' <param name="parent">Parent form.</param>
  ''' <param name="activeProject">The active <see cref="Project"/>.</param>
  ''' <returns>Returns path to save Project file to. Will return null if user press cancel.</returns>
  Public Shared Function PromptUserToSaveProject(parent As Form,
                                                 activeProject As Project) As String
    ' An empty Location means the project has no saved folder yet, so no file name is suggested.
    ' Otherwise the project's Id becomes the default name.
    Dim file_name As String = If(String.IsNullOrEmpty(activeProject.Header.Location),
                                 String.Empty, activeProject.Header.Id)

    ' This tests the same condition as the file name, so an unsaved project opens at the default
    ' project folder with a blank name.
    Dim directory_path As String = If(String.IsNullOrEmpty(activeProject.Header.Location),
                                      ProjectConstants.DefaultProjectFolderPath, activeProject.Header.Location)

    ' This delegates to the overload so that both entry points build the dialog the same way.
    Dim file_path As String = PromptUserToSaveProject(parent,
                                                      directory_path, file_name)
    Return file_path
  End Function

End Class
