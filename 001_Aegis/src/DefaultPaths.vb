Imports System.IO

''' <summary>
''' The data root folder that the user chose, kept in a file of its own so that the start finds it
''' before any other setting. A new instance holds the saved folder (Nothing when none is saved);
''' Save writes it.
''' </summary>
Public Class DefaultPaths

    Public Property DefaultRootFolder As String

    Private Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(ProjectConstants.RoamingCalmeZoAegisFolderPath, "DefaultPaths.txt")
        End Get
    End Property

    Public Sub New()
        If File.Exists(FilePath) Then
            Dim saved = File.ReadAllText(FilePath).Trim()
            If saved.Length > 0 Then DefaultRootFolder = saved
        End If
    End Sub

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllText(FilePath, If(DefaultRootFolder, String.Empty))
    End Sub

End Class
