' Wraps the WinForms save, open, folder and color dialogs so callers get back a plain path, path
' array or color instead of handling dialog objects. Every save prompt builds its dialog through
' the private SaveFileDialogObject, which sets the shared options, and then layers on a suggested
' name, start folder, filter index or overwrite flag before showing it modally over the given
' parent. CachableExtensionPromptForFileName adds a memory of the chosen filter: it reads a
' 1-based filter index from a caller-owned string dictionary, opens the dialog on that index, and
' writes back the index matching the extension that was picked.
Imports System.IO
Imports calmeZo.Utilities.Helpers.DictionaryHelpers

Namespace Common
    Public NotInheritable Class UserPrompts
        ''' <summary>
        ''' Shared base for all save dialogs: overwrite confirmation is on, the file need not exist
        ''' yet but its folder must, and the extension of the selected filter is appended when the
        ''' user types none.
        ''' </summary>
        Private Shared Function SaveFileDialogObject(ByVal title As String,
                                                     ByVal filter As String) As SaveFileDialog
            Return New SaveFileDialog With {
                .Title = title,
                .Filter = filter,
                .CheckPathExists = True,
                .CheckFileExists = False,
                .OverwritePrompt = True,
                .AddExtension = True,
                .SupportMultiDottedExtensions = True
            }
        End Function

        ''' <summary>
        ''' Cancelling or closing the dialog returns String.Empty, never Nothing, so callers test
        ''' with String.IsNullOrEmpty; the Using block disposes the dialog after FileName is read.
        ''' </summary>
        Public Shared Function SaveFileDialogPrompt(ByVal parent As Form, ByVal title As String, ByVal filter As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(title, filter)
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPromptForUserControl(ByVal parent As UserControl, ByVal title As String, ByVal filter As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(title, filter)
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPrompt(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(title, filter)
                ' A null or empty suggestion leaves FileName unset, so the dialog opens with a
                ' blank name box.
                If Not String.IsNullOrEmpty(suggestedFileName) Then
                    sd.FileName = suggestedFileName
                End If
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPromptForUserControl(ByVal parent As UserControl, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(title, filter)
                If Not String.IsNullOrEmpty(suggestedFileName) Then
                    sd.FileName = suggestedFileName
                End If
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPrompt(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(title, filter)
                If Not String.IsNullOrEmpty(suggestedFileName) Then
                    sd.FileName = suggestedFileName
                End If
                ' Directory.Exists returns False for null, empty or missing paths, so a bad folder
                ' is skipped and the dialog picks its own start location.
                If Directory.Exists(initialDirectory) Then
                    sd.InitialDirectory = initialDirectory
                End If
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPrompt(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String, ByVal prompt_to_overwrite_existing As Boolean) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(parent, title, filter, suggestedFileName, initialDirectory)
                ' Overrides the base setting of True; passing False lets the user choose an
                ' existing file without a confirmation.
                sd.OverwritePrompt = prompt_to_overwrite_existing
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function SaveFileDialogPrompt(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String, ByVal default_extension As Integer, ByVal prompt_to_overwrite_existing As Boolean) As String
            ' default_extension is a 1-based index into the filter list, as FilterIndex expects,
            ' not an extension string.
            Using sd As SaveFileDialog = SaveFileDialogObject(parent, title, filter, suggestedFileName, initialDirectory, default_extension)
                sd.OverwritePrompt = prompt_to_overwrite_existing
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        ''' <summary>
        ''' string_map is modified in place and holds the index as text, which is the state that
        ''' carries between calls for the same cache_key. Each entry of available_filters must be
        ''' written as Path.GetExtension returns it, with a leading dot, and in the same order as
        ''' the filter pairs so that position i corresponds to filter index i + 1.
        ''' </summary>
        Public Shared Function CachableExtensionPromptForFileName(ByVal dialog_title As String, ByVal suggested_file_name As String, ByVal available_filters As List(Of String), _
         ByVal cache_key As String, ByVal string_map As Dictionary(Of String, String), ByVal parent As Form, ByVal filter As String, _
         ByVal initial_directory As String, ByVal prompt_to_overwrite_existing As Boolean) As String
            ' The 1 passed here is the fallback for a key not seen yet, which opens on the first
            ' filter.
            Dim existing_default_extension As Integer = RetrieveValueFromDictionary(Of Integer)(string_map, cache_key, 1)
            Dim selected_file_name As String = SaveFileDialogPrompt(parent, dialog_title, filter, suggested_file_name, initial_directory, existing_default_extension, prompt_to_overwrite_existing)
            ' A cancelled dialog returns before the dictionary is touched, so the cached index is
            ' only updated by a real selection.
            If String.IsNullOrEmpty(selected_file_name) Then
                Return String.Empty
            End If
            Dim selected_extension As String = Path.GetExtension(selected_file_name)
            ' List.IndexOf uses ordinal, case-sensitive matching. For example, with
            ' available_filters {".csv", ".txt"} and "out.txt" chosen, idx is 1 and "2" is stored,
            ' so the next call opens on the second filter. "OUT.TXT" finds nothing and resets the
            ' entry to "1".
            Dim idx As Integer = available_filters.IndexOf(selected_extension)
            If idx >= 0 Then
                string_map(cache_key) = (idx + 1).ToString
            Else
                string_map(cache_key) = "1"
            End If
            Return selected_file_name
        End Function

        Public Shared Function SaveFileDialogPromptForUserControl(ByVal parent As UserControl, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String) As String
            Using sd As SaveFileDialog = SaveFileDialogObject(Nothing, title, filter, suggestedFileName, initialDirectory)
                If sd.ShowDialog(parent) = DialogResult.OK Then
                    Return sd.FileName
                End If
                Return String.Empty
            End Using
        End Function

        ''' <summary>
        ''' Unlike the prompt methods, this returns a live dialog that has not been shown, so the
        ''' caller owns it and must dispose it.
        ''' </summary>
        Public Shared Function SaveFileDialogObject(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String) As SaveFileDialog
            Dim sd As SaveFileDialog = SaveFileDialogObject(title, filter)
            If Not String.IsNullOrEmpty(suggestedFileName) Then
                sd.FileName = suggestedFileName
            End If
            If Directory.Exists(initialDirectory) Then
                sd.InitialDirectory = initialDirectory
            End If
            Return sd
        End Function

        Public Shared Function SaveFileDialogObject(ByVal parent As Form, ByVal title As String, ByVal filter As String, ByVal suggestedFileName As String, ByVal initialDirectory As String, ByVal default_extension As Integer) As SaveFileDialog
            Dim sd As SaveFileDialog = SaveFileDialogObject(parent, title, filter, suggestedFileName, initialDirectory)
            ' Zero or negative values leave FilterIndex at the dialog's default, so callers can
            ' pass 0 to mean no preference.
            If default_extension >= 1 Then
                sd.FilterIndex = default_extension
            End If
            Return sd
        End Function

        ''' <summary>
        ''' CheckFileExists makes the dialog refuse names that do not exist, so any returned path
        ''' referred to an existing file when the user picked it.
        ''' </summary>
        Private Shared Function OpenFileDialogObject(ByVal title As String, ByVal filter As String) As OpenFileDialog
            Return New OpenFileDialog With {
                .Title = title,
                .CheckPathExists = True,
                .CheckFileExists = True,
                .Filter = filter,
                .SupportMultiDottedExtensions = True
            }
        End Function

        Public Shared Function OpenFileDialogPrompt(ByVal parent As Control, ByVal title As String, ByVal filter As String) As String
            Using open_file As OpenFileDialog = OpenFileDialogObject(title, filter)
                If open_file.ShowDialog(parent) = DialogResult.OK Then
                    Return open_file.FileName
                End If
                Return String.Empty
            End Using
        End Function

        Public Shared Function OpenFileDialogPrompt(ByVal parent As Control, ByVal title As String, ByVal filter As String, ByVal initialDirectory As String) As String
            Using open_file As OpenFileDialog = OpenFileDialogObject(title, filter)
                ' Assigned as given, with no Directory.Exists check as the save overloads have,
                ' and left to the dialog to deal with.
                open_file.InitialDirectory = initialDirectory
                If open_file.ShowDialog(parent) = DialogResult.OK Then
                    Return open_file.FileName
                End If
                Return String.Empty
            End Using
        End Function

        ''' <summary>
        ''' Returns Nothing rather than an empty array on cancel, so callers must check for Nothing
        ''' before iterating. With multiFileSelect False, a successful pick still comes back as a
        ''' one-element array.
        ''' </summary>
        Public Shared Function OpenFileDialogPrompt(ByVal parent As Control, ByVal title As String, ByVal filter As String, ByVal multiFileSelect As Boolean) As String()
            Using open_file As OpenFileDialog = OpenFileDialogObject(title, filter)
                open_file.Multiselect = multiFileSelect
                If open_file.ShowDialog(parent) = DialogResult.OK Then
                    Return open_file.FileNames
                End If
                Return Nothing
            End Using
        End Function

        Public Shared Function OpenFileDialogPrompt(ByVal parent As Control, ByVal title As String, ByVal filter As String, ByVal initialDirectory As String, ByVal multiFileSelect As Boolean) As String()
            Using open_file As OpenFileDialog = OpenFileDialogObject(title, filter)
                open_file.Multiselect = multiFileSelect
                open_file.InitialDirectory = initialDirectory
                If open_file.ShowDialog(parent) = DialogResult.OK Then
                    Return open_file.FileNames
                End If
                Return Nothing
            End Using
        End Function

        Public Shared Function BrowseFolderDialogPrompt(ByVal parent As Form, ByVal description As String, ByVal initialFolder As String) As String
            Using fd = New FolderBrowserDialog With
                {
                    .Description = description,
                    .ShowNewFolderButton = True
                }
                Try
                    ' GetAccessControl is called only for its side effect of throwing when the
                    ' folder is missing, null or unreadable. The empty Catch then leaves
                    ' SelectedPath unset instead of starting the dialog on an unusable folder.
                    Directory.GetAccessControl(initialFolder)
                    fd.SelectedPath = initialFolder
                Catch ex As Exception
                End Try
                ' Falls back to the user's Personal (Documents) folder, tested the same way. If
                ' that also fails, the dialog opens wherever it chooses by default.
                If String.IsNullOrEmpty(fd.SelectedPath) Then
                    Try
                        Dim pd As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        Directory.GetAccessControl(pd)
                        fd.SelectedPath = pd
                    Catch ex As Exception
                    End Try
                End If
                ' A cancelled dialog yields String.Empty, matching the save and single-file open
                ' prompts.
                Return If(fd.ShowDialog(parent) = DialogResult.OK, fd.SelectedPath, String.Empty)
            End Using
        End Function

        Public Shared Function SelectColor(selected_color As Color) As Color
            ' The color picker button is created only to reach its "more colors" dialog, and it is
            ' never placed on a form. The Using block disposes it once the choice is read.
            Using dialog As New DevComponents.DotNetBar.ColorPickerButton
                dialog.SelectedColor = selected_color
                If dialog.DisplayMoreColorsDialog() = DialogResult.OK Then
                    Return dialog.SelectedColor
                End If
            End Using
            ' Reached on cancel, and it returns the color passed in unchanged, so callers can
            ' assign the result directly without checking whether the user confirmed.
            Return selected_color
        End Function

    End Class
End Namespace
