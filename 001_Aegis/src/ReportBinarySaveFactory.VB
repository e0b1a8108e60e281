Imports System.IO
Imports System.IO.Compression
Imports calmeZo.Utilities.Strings

Public Module ReportBinarySaveFactory

    Public Function LoadReportTemplatesOfType(ByVal type As Report.ReportType, Optional ByVal folder As String = "", Optional suppress_errors As Boolean = False) As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Report)

        If String.IsNullOrEmpty(folder) Then
            folder = getDefaultFolder(type)
        End If
        Dim ext As String = ProjectConstants.ReportBinaryExtension
        Dim _Reports As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Report) = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Report)()
        Try
            _Reports = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Report)(LoadFilesFromFolder(folder, ext, suppress_errors))
        Catch ex As Exception
            Return Nothing
        End Try

        Dim toBeRemoved = New List(Of Report)()
        For Each Report In _Reports
            If Report.Type <> type Then
                toBeRemoved.Add(Report)
            End If
        Next
        For Each Report In toBeRemoved
            _Reports.Remove(Report)
        Next
        Return _Reports
    End Function

    Public Function LoadFilesFromFolder(ByVal root_folder As String, ByVal extension As String, Optional suppress_errors As Boolean = False) As List(Of Report)
        If Not System.IO.Directory.Exists(root_folder) Then
            System.IO.Directory.CreateDirectory(root_folder)
        End If
        Dim files = System.IO.Directory.GetFiles(root_folder)
        Dim subfoldersName = System.IO.Directory.GetDirectories(root_folder)

        Dim loaded_templates = New List(Of Report)
        For Each subfolder In subfoldersName
            loaded_templates.AddRange(LoadFilesFromFolder(subfolder, extension, suppress_errors))
        Next

        Dim failed_file_names As New List(Of String)
        Dim exceptions As New List(Of Exception)

        For Each file In files
            If String.Equals(System.IO.Path.GetExtension(file), extension, StringComparison.InvariantCultureIgnoreCase) Then
                Try
                    loaded_templates.Add(LoadFromFile(file))
                Catch ex As Exception
                    failed_file_names.Add(file)
                    exceptions.Add(ex)
                End Try
            End If
        Next
        If Not suppress_errors AndAlso failed_file_names.Count > 0 Then
            Dim message_dialog As New ReportLoadingErrorForm(failed_file_names, exceptions)
            message_dialog.ShowDialog()
        End If

        Return loaded_templates
    End Function

    Public Function LoadFromFile(ByVal file_name As String) As Report
        Try
            Using input_stream As GZipStream = New GZipStream(New IO.FileStream(file_name, FileMode.Open), CompressionMode.Decompress)
                Dim new_report_template As Report = New Report(input_stream)
                new_report_template.FileName = file_name
                Return new_report_template
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SaveReportTemplatesOfType(ByVal report_templates As IEnumerable(Of Report), ByVal type As Report.ReportType, Optional ByVal overwrite As Boolean = False, Optional ByVal folder As String = "")
        If report_templates Is Nothing OrElse report_templates.Count < 1 Then Exit Sub
        For Each report_template In report_templates
            SaveReportTemplateOfType(report_template, type, overwrite, folder)
        Next
    End Sub

    Public Function SaveReportTemplateOfType(ByVal report_template As Report, ByVal type As Report.ReportType, Optional ByVal overwrite As Boolean = False, Optional ByVal folder As String = "") As String
        If String.IsNullOrEmpty(folder) Then
            folder = getDefaultFolder(type)
        End If
        If report_template.Type = type Then
            Return SaveFileToFolder(report_template, folder, ProjectConstants.ReportBinaryExtension, overwrite)
        End If
        Return String.Empty
    End Function

    Private Function getDefaultFolder(ByVal type As Report.ReportType) As String
        Select Case type
            Case Report.ReportType.BlastReport
                Return ProjectConstants.BlastReportPath
            Case Report.ReportType.ProjectReport
                Return ProjectConstants.ProjectReportPath
            Case Report.ReportType.RingSetReport
                Return ProjectConstants.RingsetReportPath
            Case Report.ReportType.ScenarioReport
                Return ProjectConstants.ScenarioReportPath
            Case Else
                Return String.Empty
        End Select
    End Function

    Public Function SaveFileToFolder(ByVal report_template As Report, ByVal root_folder As String, ByVal extension As String, Optional ByVal overwrite As Boolean = False) As String
        If Not Directory.Exists(root_folder) Then
            Directory.CreateDirectory(root_folder)
        End If

        Dim file_name = report_template.ID.CleanFileName
        If Not overwrite Then
            file_name = UUBase.Common.Files.Paths.GenerateNewFileName(root_folder, file_name, extension)
        Else
            file_name &= extension
        End If

        Dim full_file_name As String = Path.Combine(root_folder, file_name)
        Try
            SaveToFile(report_template, full_file_name)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return full_file_name
    End Function

    Public Sub SaveToFile(ByVal report_template As Report, ByVal file_name As String)
        Using new_stream As GZipStream = New GZipStream(New IO.FileStream(file_name, FileMode.Create), CompressionMode.Compress)
            report_template.Write(new_stream, calmeZo.Aegis.Base.Version.MostRecent)
        End Using
    End Sub

    Public Sub DeleteFromFile(ByVal report_template As Report)
        If report_template IsNot Nothing Then
            Dim file_name As String = report_template.FileName
            If Not String.IsNullOrEmpty(file_name) Then
                If IO.File.Exists(file_name) Then
                    IO.File.Delete(file_name)
                End If
            End If
        End If
    End Sub
End Module
