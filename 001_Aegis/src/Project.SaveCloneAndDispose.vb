Imports ProjectTree.NodeClass
Imports System.ComponentModel
Imports System.IO
Imports calmeZo.IO
Imports UUBase.Common.Serialization
Imports UU_CAD
Imports UUBase.Common.DataStructures
Imports System.Drawing
Imports calmeZo.Aegis.UI.Assets

Partial Public Class Project
    Implements INotifyPropertyChanged, ICloneable, IDisposable, UIInterfaces.IBinaryReportsCollection

    ''' <summary>
    ''' Writes the project to a temporary file first and only then replaces the existing file.
    ''' In read-only mode the Return leaves the Sub, so the recent documents and the dirty flag
    ''' are left untouched.
    ''' </summary>
    Public Sub Save(Optional version As calmeZo.Aegis.Base.Version = calmeZo.Aegis.Base.Version.MostRecent)

        If _globalSettings?.ReadOnlyMode Then
            Return
        Else
            ' An empty Id throws before any file or folder is touched.
            If _header.Id.Length = 0 Then
                Throw New ArgumentNullException("Project Name")
            End If

            Dim location = Path.Combine(_header.Location, _header.Id & ProjectConstants.ProjectFileExtension)

            ' A new project's folder may not exist yet, so it is created before the temporary
            ' file is opened there.
            If Not File.Exists(location) Then
                Dim projFileInfo = New FileInfo(location)
                projFileInfo.Directory.Create()
            End If

            Me.Header.LastModifiedDate = Now
            ' The temporary file sits beside the target with a ".aegisb" extension. A copy
            ' left over from an earlier save is removed first.
            Dim tempLocation = System.IO.Path.Combine(_header.Location, _header.Id & ".aegisb")

            If File.Exists(tempLocation) Then
                My.Computer.FileSystem.DeleteFile(tempLocation)
            End If

            Try
                ' Disposing the BufferedStream closes the GZip stream and the file, which
                ' completes the compressed data before the rename below.
                Using fileStream = New BufferedStream(New System.IO.Compression.GZipStream(New FileStream(tempLocation, FileMode.Create, FileAccess.Write), System.IO.Compression.CompressionMode.Compress), 4096)
                    WriteToStream(fileStream, version)
                    fileStream.Flush()
                End Using
                ' The old file is deleted only after the new content has been written. A
                ' failure while writing leaves the existing project file in place.
                If File.Exists(location) Then
                    My.Computer.FileSystem.DeleteFile(location)
                End If
                ' RenameFile takes a bare name, not a path, so the file keeps the temporary
                ' file's folder.
                My.Computer.FileSystem.RenameFile(tempLocation, _header.Id & ProjectConstants.ProjectFileExtension)

            Catch uaex As UnauthorizedAccessException
                ' Access errors go back to the caller without the error dialog.
                Throw

            Catch ex As Exception
                ' Other failures are logged and shown, then rethrown, so the recent documents
                ' and the dirty flag are left untouched.
                Dim newEx = New Exception(My.Resources.UI_Strings.str_Error_Could_Not_Save_Project, ex)
                Dim clone As Project = Nothing

                Try
                    ' A copy of the active project is attached to the report. If cloning
                    ' fails, the message is replaced and no copy is sent.
                    clone = If(Me.GlobalSettings?.ActiveProject IsNot Nothing, Me.GlobalSettings.ActiveProject.Clone(), Nothing)
                Catch innerEx As Exception
                    newEx = New Exception(My.Resources.UI_Strings.str_Could_not_save_the_project_and_there, innerEx)
                End Try
                Dim exceptionHandler = New Common.ExceptionHandler(newEx, clone)
                Common.ErrorReporting.WriteExceptionToFile(exceptionHandler)

                Using ev = New Common.ExceptionViewer(exceptionHandler)
                    ev.ShowDialog()
                End Using
                Throw
            End Try
        End If

        ' Manage recent documents
        If _globalSettings IsNot Nothing Then

            ' Update the list of recent documents
            _globalSettings.RecentDocuments.Insert(0, _header.Clone())

            ' Delete duplicates
            For i As Integer = _globalSettings.RecentDocuments.Count - 1 To 1 Step -1
                ' The loop stops at 1 so the entry just inserted at 0 survives. Walking
                ' backwards keeps RemoveAt from shifting entries not yet checked.
                If _globalSettings.RecentDocuments(i).Id = _header.Id AndAlso
                    _globalSettings.RecentDocuments(i).Location = _header.Location Then
                    _globalSettings.RecentDocuments.RemoveAt(i)
                End If
            Next
        End If

        ResetIsDirty()
    End Sub

    ''' <summary>
    ''' The extension of fileName is dropped. For "C:\Projects\RingA.xyz", Id becomes "RingA",
    ''' Location becomes "C:\Projects", and the file gets the project extension.
    ''' </summary>
    Public Sub saveAs(fileName As String, Optional version As calmeZo.Aegis.Base.Version = calmeZo.Aegis.Base.Version.MostRecent)
        If String.IsNullOrEmpty(fileName) Then Throw New ArgumentNullException("fileName")

        Me.Header.Id = System.IO.Path.GetFileNameWithoutExtension(fileName)
        Me.Header.Location = System.IO.Path.GetDirectoryName(fileName)

        Me.Save(version)
        Me.OnProjectSaved()
    End Sub

    ' Implement IClonable interface
    ''' <summary>After a save under a new name: the header's name and place have changed.</summary>
    Private Sub OnProjectSaved()
        OnPropertyChanged(HEADER_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>A disposed project is not drawn into the tree again.</summary>
    Private Sub CheckState()
        If _disposed Then Throw New ObjectDisposedException(NameOf(Project))
    End Sub

    Public Function Clone() As Project
        ' Deep copy by writing at the latest version and reading back. Loading errors reach
        ' the caller.
        Dim myStream As MemoryStream
        Dim proj As Project

        'First converting this class to byte stream
        Try
            myStream = New MemoryStream

            Me.WriteToStream(myStream, calmeZo.Aegis.Base.Version.MostRecent)
            myStream.Seek(0, SeekOrigin.Begin)

            'Re-create the project from the memory stream
            proj = New Project(myStream)

        Catch ex As LoadingException(Of Project)
            Throw
        End Try

        Return proj
    End Function

    Public Function CloneImplementation() As Object Implements ICloneable.Clone
        Return Clone()
    End Function


    ' Implement IDisposable
    Private _disposed As Boolean ' Flag: Has Dispose already been called?

    ''' <summary>
    ''' Only sets the flag, so repeated calls do nothing further.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then
            ' Note disposing has been done.
            Me._disposed = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


#Region "Nesasary Properties for report generation"

    Public Enum DrillDirectionType
        Down
        Up
        Target
        Custom
    End Enum


#End Region

End Class
