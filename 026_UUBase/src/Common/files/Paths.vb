Imports System.IO

Namespace Common.files

    ''' <summary>Helpers for the program's file and folder names.</summary>
    Public NotInheritable Class Paths

        ''' <summary>
        ''' A file name (without folder) for a new file in folder: baseName with the extension, or
        ''' with " (n)" added when a file of that name is there. An extension given without a dot,
        ''' such as "txt", gets one; one holding a dot, such as ".jpg" or "_NAV.dxf", is added as
        ''' it is.
        ''' </summary>
        Public Shared Function GenerateNewFileName(folder As String, baseName As String, extension As String) As String
            Dim ending = If(extension, String.Empty)
            If ending.Length > 0 AndAlso Not ending.Contains(".") Then ending = "." & ending
            Return FirstFreeName(folder, baseName, ending, AddressOf File.Exists)
        End Function

        ''' <summary>A name (without parent) for a new folder in parent: baseName, or with " (n)" added.</summary>
        Public Shared Function GenerateNewFolderName(parent As String, baseName As String) As String
            Return FirstFreeName(parent, baseName, String.Empty, AddressOf Directory.Exists)
        End Function

        Private Shared Function FirstFreeName(folder As String, baseName As String, ending As String, exists As Func(Of String, Boolean)) As String
            Dim name = baseName & ending
            Dim n = 1
            While Not String.IsNullOrEmpty(folder) AndAlso exists(Path.Combine(folder, name))
                name = String.Format("{0} ({1}){2}", baseName, n, ending)
                n += 1
            End While
            Return name
        End Function

        ''' <summary>
        ''' The name with each character that a file name may not hold replaced by replacement;
        ''' a replacement of Char.MinValue drops them.
        ''' </summary>
        Public Shared Function MakeSafeFilename(name As String, replacement As Char) As String
            If name Is Nothing Then Return String.Empty
            Dim invalid = Path.GetInvalidFileNameChars()
            Dim result As New System.Text.StringBuilder(name.Length)
            For Each c In name
                If Array.IndexOf(invalid, c) < 0 Then
                    result.Append(c)
                ElseIf replacement <> Char.MinValue Then
                    result.Append(replacement)
                End If
            Next
            Return result.ToString()
        End Function

        ''' <summary>True when the text holds no character that a file name may not hold.</summary>
        Public Shared Function IsFilenameStringValid(name As String) As Boolean
            Return name Is Nothing OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0
        End Function

        ''' <summary>True when the text holds no character that a path may not hold.</summary>
        Public Shared Function IsPathStringValid(path As String) As Boolean
            Return path Is Nothing OrElse path.IndexOfAny(IO.Path.GetInvalidPathChars()) < 0
        End Function

        ''' <summary>Copies a file, replacing the target when overwrite is set.</summary>
        Public Shared Sub CopyFile(source As String, destination As String, overwrite As Boolean)
            Dim folder = Path.GetDirectoryName(destination)
            If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
            File.Copy(source, destination, overwrite)
        End Sub

        ''' <summary>
        ''' Copies a folder with its files and subfolders into destination, which is created;
        ''' files already there are replaced only when overwrite is set.
        ''' </summary>
        Public Shared Sub CopyDirectory(source As String, destination As String, overwrite As Boolean)
            Directory.CreateDirectory(destination)
            For Each sourceFile In Directory.GetFiles(source)
                Dim target = Path.Combine(destination, Path.GetFileName(sourceFile))
                If overwrite OrElse Not File.Exists(target) Then File.Copy(sourceFile, target, overwrite)
            Next
            For Each folder In Directory.GetDirectories(source)
                CopyDirectory(folder, Path.Combine(destination, Path.GetFileName(folder)), overwrite)
            Next
        End Sub

        ''' <summary>Deletes the files of a folder, and with recursive its subfolders too; the folder stays.</summary>
        Public Shared Sub DeleteDirectoryContents(folder As String, recursive As Boolean)
            If Not Directory.Exists(folder) Then Return
            For Each folderFile In Directory.GetFiles(folder)
                File.Delete(folderFile)
            Next
            If recursive Then
                For Each subFolder In Directory.GetDirectories(folder)
                    Directory.Delete(subFolder, True)
                Next
            End If
        End Sub

        ''' <summary>A new, empty folder in the user's temporary folder.</summary>
        Public Shared Function GetTempFolder() As String
            Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Directory.CreateDirectory(folder)
            Return folder
        End Function

        ''' <summary>Shows a folder, or the folder that holds a file, in the system's file browser.</summary>
        Public Shared Sub OpenFilePathInExplorer(filePath As String)
            If String.IsNullOrEmpty(filePath) Then Return
            Dim folder = If(Directory.Exists(filePath), filePath, Path.GetDirectoryName(filePath))
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return
            Process.Start(New ProcessStartInfo(folder) With {.UseShellExecute = True})
        End Sub

    End Class

End Namespace
