Imports System.IO.Compression
Imports System.Runtime.CompilerServices
Imports Aegis.Licensing.Entities
Imports Aegis.Licensing.Entities.Forms
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Events
Imports calmeZo.Licensing.Common
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Exceptions
Imports Serilog

Namespace Licensing.Managers

    Partial Public Class ClientServerLicenseManager

        ''' <summary>
        ''' Restarts the monitoring of the licenses with the Aegis modules that are currently licensed.
        ''' </summary>
        Public Async Sub MaintainCertificates(Optional aegisLicenseModules As LicensingEnums.AegisLicenseModules = LicensingEnums.AegisLicenseModules.None)

            Log.Debug("Maintaining certificates: monitoring restarts.")

            ' Pause the monitoring only if the license manager is monitoring
            If CurrentlyMonitoringLicenses Then
                PauseMonitoringLicenses()
            End If
            ' Monitoring restarts even when it was not running, and gets None when no module is
            ' licensed.
            StartMonitoringLicenses(Await GetCurrentAegisLicenseModules())
        End Sub

        ''' <summary>
        ''' Retrieve the application logs from Server and create a compressed file in the application folder.
        ''' </summary>
        ''' <returns>A task</returns>
        Public Async Function ContactSupport() As Task

            'Get the current server logs
            Dim serverLogFiles As ICollection(Of String) = Await _licensingService.GetLogsAsync()

            'Generate the current local date in text format
            Dim localDateFolderName = (Date.Today).ToString(ProjectConstants.DateFormatNoSpaces, Globalization.CultureInfo.InvariantCulture)

            'Get the path of the todays folder
            Dim dateFolderPath As String = IO.Path.Combine(ProjectConstants.RoamingCalmeZoAegisFolderPath, ProjectConstants.FolderNamesSupport)
            ' Every call on the same day reuses this folder, so its files are cleared below.
            Dim dateFolderName As String = IO.Path.Combine(dateFolderPath, localDateFolderName)

            If Not IO.Directory.Exists(dateFolderName) Then
                'If the folder doesn't exist then create a new one
                IO.Directory.CreateDirectory(dateFolderName)
            Else
                'If it exists then delete any existing file
                For Each fileToDelete As String In IO.Directory.EnumerateFiles(dateFolderName)
                    ' Clearing old files keeps this day's zip limited to files gathered by this
                    ' call.
                    IO.File.Delete(fileToDelete)
                Next
            End If

            'Create the list of files to zip
            Dim filesToZip As New List(Of String)

            'Copy the current server logs
            If serverLogFiles IsNot Nothing Then
                ' The trailing separator stops a sibling folder from passing the prefix check, as
                ' "Support\Day2\x" would otherwise match "Support\Day".
                Dim dateFolderFullPath As String = IO.Path.GetFullPath(dateFolderName).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
                For Each logFileName In serverLogFiles
                    'Generate the path in the local folder
                    Dim logFilePath = IO.Path.GetFullPath(IO.Path.Combine(dateFolderName, logFileName))

                    'Only accept log files located inside the local folder
                    If Not logFilePath.StartsWith(dateFolderFullPath, StringComparison.OrdinalIgnoreCase) Then
                        ' Names that resolve outside the folder, such as "..\x" or a rooted path,
                        ' are skipped and never downloaded.
                        Continue For
                    End If

                    'Get the current server log
                    Dim logFileStream As IO.MemoryStream = Await _licensingService.GetLogFileAsync(logFileName)

                    'Add to the files to zip
                    filesToZip.Add(logFilePath)

                    'Write it to a file
                    Using fileStream As New IO.FileStream(logFilePath, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                        ' WriteTo copies the whole buffer whatever the stream's Position is.
                        logFileStream.WriteTo(fileStream)
                        fileStream.Flush()
                    End Using
                Next
            End If

            'Create a list of log files that match the criteria
            If IO.Directory.Exists(ProjectConstants.AegisLogsFolderPath) Then
                ' Cutoff is midnight five days ago, so files written today and on the previous
                ' five days are included.
                Dim clientAegisLogFiles As List(Of String) = (IO.Directory.GetFiles(ProjectConstants.AegisLogsFolderPath)).
                ToList.Where(Function(s) s.EndsWith(ProjectConstants.DbNametext)).
                Where(Function(s) IO.File.GetLastWriteTime(s) >= Date.Today.AddDays(-5)).
                ToList

                'Copy the current local logs
                For Each includedFilePath In clientAegisLogFiles

                    'Build the target path
                    Dim targetFilePath As String = IO.Path.Combine(dateFolderName, IO.Path.GetFileName(includedFilePath))

                    ' Overwriting lets a local log replace a server log copied under the same
                    ' name.
                    IO.File.Copy(includedFilePath, targetFilePath, True)
                Next
            End If

            'Zip the files
            Dim zipFilePath = IO.Path.Combine(dateFolderPath, String.Format(ProjectConstants.ZipFileLogsTemplate, localDateFolderName))

            'Delete the file if it already exists
            If IO.File.Exists(zipFilePath) Then
                ' CreateFromDirectory throws if the zip already exists, so a same-day zip is
                ' removed first.
                IO.File.Delete(zipFilePath)
            End If

            'Zip the authorized files
            ZipFile.CreateFromDirectory(dateFolderName, zipFilePath, System.IO.Compression.CompressionLevel.Optimal, False)

            'Send email
            Try
                'Send mail
                Await Task.Run(Sub()
                                   ' The send runs on a pool thread so the synchronous call does
                                   ' not block the caller.
                                   calmeZo.Utilities.Helpers.EmailHelper.GenerateEmail(ProjectConstants.SupportEmailAddress, ProjectConstants.EmailServerLogSubject, ProjectConstants.EmailServerLogBody, zipFilePath)
                               End Sub)
            Catch ex As EmailHelperException
                ' Only email failures are reported to the user; any other exception propagates to
                ' the awaiting caller.
                RaiseEvent LicenseErrorDialogRequested(Nothing, New SimpleMessageEventArgs(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Retrieve the Aegis licenses that are active considering the activations and the computer final token
        ''' </summary>
        ''' <returns>The licensed Aegis modules</returns>
        Public Async Function GetCurrentAegisLicenseModules() As Task(Of LicensingEnums.AegisLicenseModules)

            ' Initialize the license module
            Dim licensedModules As LicensingEnums.AegisLicenseModules = LicensingEnums.AegisLicenseModules.None

            ' Get the Designer license
            Dim designerActivated As Boolean = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()

            ' Get the Analyzer license
            Dim analyzerActivated As Boolean = Await _licensingService.IsAnalyzerAvailableAsync()

            ' Designer is assigned first so the Analyzer flag can be OR'd onto it.
            If designerActivated Then
                'If the designer license is present then adjust the operating mode
                licensedModules = LicensingEnums.AegisLicenseModules.Designer
            End If

            If analyzerActivated Then
                'If the analyzer license is present then adjust operating mode
                licensedModules = licensedModules Or LicensingEnums.AegisLicenseModules.Analyzer
            End If

            ' Both licenses give Designer Or Analyzer = 3, which is Both.
            Return licensedModules

        End Function

    End Class

End Namespace
