' A debug form's handlers that inspect Datamine results and mesh boundaries and back up or restore
' settings. One button reads a results file and prints every row as fixed-width columns, followed
' by a summary keyed by integer and series. Another routine writes a key="value" parameter file,
' launches a macro through the shell, waits for it and summarizes what it returns. The backup and
' restore handlers each use a scratch folder under the system temp path. The mesh handlers hide
' the form, put the shared state manager into the single-instance SelectMeshState, and subscribe
' to StateEnded. The matching handler then shows the form again, unsubscribes and works on the
' selected mesh.
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.Base
Imports UUBase.Common.Math.Geometry
Imports System.IO
Imports UUBase.Common.Math
Imports UU_CAD
Imports UU_IO.Datamine.Readers

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Viewport that is enabled before mesh selection starts. Boundary paths and replacement meshes
    ''' are written into its CADPaths and CADMeshes, and it is passed to the CreateOre dialog.
    ''' </summary>
    Private _cadViewportControl As CADViewportControl
    ''' <summary>
    ''' Repository service assigned to BackupSettings.FlatFileRepository when a settings backup is
    ''' created.
    ''' </summary>
    Private _flatFileservice As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService

    ''' <summary>
    ''' Dumps the chosen results file as a table, then appends a per-key summary of four named
    ''' columns. Nothing is shown if no path is chosen or the file yields no records.
    ''' </summary>
    Private Sub OnButtonClick(sender As Object, e As EventArgs) Handles Button16.Click
        Dim resultsFileName As String = Me.GetDataminePath()
        If String.IsNullOrEmpty(resultsFileName) Then Return

        Dim reader As DatamineResultsFileReader = New DatamineResultsFileReader(resultsFileName)
        Dim s As String
        Dim StringColumns As List(Of String)
        Dim numericColumns As List(Of String)
        Dim records As List(Of UU_IO.Datamine.Readers.Results.DMResultsRow)
        Dim sb As New Text.StringBuilder

        reader.Read("")
        records = reader.Results.FormatedDataRecords
        ' What type of data record does the file have?
        With records
            ' Checked before records(0) is indexed, so an empty or missing result list ends the
            ' handler and leaves the textbox untouched.
            If records Is Nothing OrElse records.Count = 0 Then
                Exit Sub
            Else
                ' The first record's column names set the layout for every row. Headers and values
                ' loop over the same sorted lists, so each value lands under its own header.
                StringColumns = records(0).StringColumnNames
                StringColumns.Sort()
                numericColumns = records(0).NumericColumnNames
                numericColumns.Sort()
            End If
        End With
        ' Place the headers in the first row of the output
        For Each s In StringColumns
            ' PadRight(25) only pads and never truncates. "tonnes" becomes 6 characters plus 19
            ' spaces, but a name longer than 25 characters pushes the later columns to the right.
            sb.Append(s.PadRight(25))
        Next s
        For Each s In numericColumns
            sb.Append(s.PadRight(25))
        Next
        sb.AppendLine()

        For Each r As UU_IO.Datamine.Readers.Results.DMResultsRow In records
            ' A record with no string values still gets its own line from the AppendLine below,
            ' but that line is blank, including its numeric columns.
            If r.Strings.Count > 0 Then
                For Each s In StringColumns
                    sb.Append(r.GetString(s).PadRight(25))
                Next s
                For Each s In numericColumns
                    ' The number is formatted with the current culture, so the decimal separator
                    ' depends on the machine's settings.
                    sb.Append(r.GetNumeric(s).ToString.PadRight(25))
                Next s

            End If
            sb.AppendLine()
        Next r

        sb.AppendLine.AppendLine()
        sb.AppendLine("Data Summerized by ""Key"" field and Series")

        ' The outer key is an integer and each inner entry maps a series name to a Double. The
        ' loops below print one "Key:" line, then one indented line per series.
        Dim summerized As Dictionary(Of Integer, Dictionary(Of String, Double)) = reader.Results.Summarize(New String() {"key", "day", "hours", "tonnes"})

        For Each key In summerized
            sb.AppendFormat("Key: {0}", key.Key.ToString).AppendLine()

            For Each tonnes In key.Value
                sb.AppendFormat("  Series: {0}: {1}", tonnes.Key, tonnes.Value.ToString).AppendLine()
            Next tonnes

        Next key

        Me.OutputTextbox.Text = sb.ToString
    End Sub

    Private Sub ExtractDMResultsToText(ByVal mesh As AegisMesh)
        Dim selectColumnsWhere As String = "MakeBound"
        Dim macroTitle As String = ""
        Dim inputFileName As String = ""
        ' Fixed output folder, created if it is missing. Both the parameter file and the results
        ' folder are built from it.
        Dim outputFolder As String = "C:\temp"
        Dim resultsFolder As String = Path.Combine(outputFolder, "")
        Dim columnList As String = "key,day,hours,tonnes"
        Dim agsResultsToExtract As String = "94,95,96,97,98"

        If Not Directory.Exists(outputFolder) Then
            Directory.CreateDirectory(outputFolder)
        End If

        Dim destFileName As String = Path.Combine(outputFolder, "sample-aegis-results.txt")

        ' FileMode.Create truncates any existing file, so the seek to the end below lands at
        ' position 0 and each run writes a fresh file.
        Using fs As New FileStream(destFileName, FileMode.Create, FileAccess.Write)
            Using fw As New StreamWriter(fs)
                fw.BaseStream.Seek(0, SeekOrigin.End)
                fw.WriteLine("", outputFolder)
                fw.WriteLine("", resultsFolder)
                fw.WriteLine("", macroTitle)
                ' Each setting goes on its own key="value" line. The macro receives this file's
                ' full path as its only argument.
                fw.WriteLine("Filename=""{0}""", inputFileName)
                fw.WriteLine("Column Header List=""{0}""", columnList)
                fw.WriteLine("Select Columns Where=""{0}""", selectColumnsWhere)
                fw.WriteLine("Column Header Values=""{0}""", agsResultsToExtract)
                ' The value 1.0 is formatted with the current culture before it is written.
                fw.WriteLine("Minimum Length=""{0}""", 1.0)
                fw.Flush()
            End Using
        End Using

        Dim macroFileName As String = "SimpleDatamineMacro.dmp"
        ' The macro is looked for in the application's base directory. If it is missing, nothing
        ' further happens and no message is shown.
        Dim macroPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, macroFileName)

        If File.Exists(macroPath) Then
            Dim processInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()

            ' Shell execute opens the .dmp with whichever program is associated with that
            ' extension. Process.Start can return Nothing in that mode, which is checked before
            ' waiting.
            processInfo.UseShellExecute = True
            processInfo.FileName = macroPath
            processInfo.Arguments = destFileName
            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            processInfo.Verb = ""

            Dim dmProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(processInfo)

            Dim resultsFileName As String
            ' 600000 ms is 10 minutes. If the wait times out, WaitForExit returns False and the
            ' method ends without output.
            Dim timeOutmilliseconds As Integer = 600000

            If dmProcess IsNot Nothing AndAlso dmProcess.WaitForExit(timeOutmilliseconds) Then
                resultsFileName = IO.Path.Combine(resultsFolder, "")
                If File.Exists(resultsFileName) Then
                    MessageBox.Show(Me, "", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Dim reader As DatamineResultsFileReader = New DatamineResultsFileReader(resultsFileName)
                    ' Reading is limited to the four listed columns. The summary is then requested
                    ' for the five names produced by splitting "94,95,96,97,98" on commas.
                    reader.Read(columnList)
                    Dim summerized As Dictionary(Of Integer, Dictionary(Of String, Double)) = reader.Results.Summarize(agsResultsToExtract.Split(","c))

                    ' An empty or missing summary puts a plain message in the textbox instead of a
                    ' table.
                    If summerized Is Nothing OrElse summerized.Count = 0 Then
                        Me.OutputTextbox.Text = "Could not find any data returned by datamine."
                        Exit Sub
                    Else
                        Dim sb As New Text.StringBuilder
                        For Each key As KeyValuePair(Of Integer, Dictionary(Of String, Double)) In summerized
                            sb.AppendFormat("Key: {0}", key.Key.ToString).AppendLine()

                            For Each tonnes In key.Value
                                sb.AppendFormat("  Series: {0}: {1}", tonnes.Key, tonnes.Value.ToString).AppendLine()
                            Next tonnes

                        Next key
                        Me.OutputTextbox.Text = sb.ToString
                    End If
                Else
                    MessageBox.Show(Me, String.Format("", resultsFileName), "Datamine Macro Did Not Run Correctly", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new archive name in the settings backup folder, asks where to save it, zips the
    ''' settings and opens the result in Explorer. The Do loop runs at most once, and Exit Do when
    ''' the dialog is cancelled skips everything after it.
    ''' </summary>
    Private Sub OnBackupClick(sender As Object, e As EventArgs) Handles Button18.Click
        Dim settingsArchiveExtension As String
        Dim settingsArchiveFileName As String
        Dim backupFolder As String
        Dim destinationPath As String
        Dim tempPath As String

        Do
            settingsArchiveExtension = ""
            backupFolder = ProjectConstants.SettingsBackupFolderName
            settingsArchiveFileName = String.Format("", DateTime.Now.ToString("", Globalization.CultureInfo.InvariantCulture))
            ' The generated name is checked against the backup folder, then any unsafe filename
            ' characters are replaced with '_'.
            settingsArchiveFileName = UUBase.Common.files.Paths.GenerateNewFileName(backupFolder, settingsArchiveFileName, settingsArchiveExtension)
            settingsArchiveFileName = UUBase.Common.files.Paths.MakeSafeFilename(settingsArchiveFileName, "_"c)

            If Not IO.Directory.Exists(backupFolder) Then
                IO.Directory.CreateDirectory(backupFolder)
            End If

            destinationPath = Common.UserPrompts.SaveFileDialogPrompt(Me, "", "", settingsArchiveFileName, backupFolder)
            If String.IsNullOrEmpty(destinationPath) Then Exit Do

            ' A leftover scratch folder from an earlier run is deleted recursively, so its files
            ' cannot end up in the new archive. Unlike the restore path, the folder is not
            ' recreated here.
            tempPath = IO.Path.Combine(Path.GetTempPath, "Tempsettings")
            If IO.Directory.Exists(tempPath) Then
                IO.Directory.Delete(tempPath, True)
            End If

            'Create backup 
            Dim backupSettings As New BackupSettings(_global) With {.FlatFileRepository = _flatFileservice}
            backupSettings.CreateZipFileOfSettingFiles(tempPath, destinationPath)
            UUBase.Common.files.Paths.OpenFilePathInExplorer(destinationPath)
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Lets the user pick an archive from the backup folder, unpacks it into a fresh temp folder
    ''' and restores settings and databases from it. Cancelling the dialog exits the single-pass
    ''' loop.
    ''' </summary>
    Private Sub OnRestoreSettingsButtonClick(sender As Object, e As EventArgs) Handles Button19.Click
        Dim settingsArchiveFileName As String
        Dim backupFolder As String
        Dim tempPath As String

        Do
            backupFolder = ProjectConstants.SettingsBackupFolderName

            If Not IO.Directory.Exists(backupFolder) Then
                System.IO.Directory.CreateDirectory(backupFolder)
            End If

            settingsArchiveFileName = Common.UserPrompts.OpenFileDialogPrompt(Me, "", "", backupFolder)

            If String.IsNullOrEmpty(settingsArchiveFileName) Then Exit Do

            tempPath = IO.Path.Combine(Path.GetTempPath, "TempsettingsRestore")
            If IO.Directory.Exists(tempPath) Then
                IO.Directory.Delete(tempPath, True)
            End If

            ' The scratch folder exists and is empty before RestoreSettings is constructed with
            ' it.
            IO.Directory.CreateDirectory(tempPath)
            Dim restoreSetting As New RestoreSettings(_global, settingsArchiveFileName, tempPath)

            ' Both steps run in this order on the same instance, which was built with the archive
            ' path and the scratch folder.
            restoreSetting.ProcessSettingsArchive()
            restoreSetting.RestoreAllSettingsAndDatabases()

            MessageBox.Show(Me, "", "")
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Opens the CreateOre dialog modelessly, owned by this form and sharing its viewport.
    ''' </summary>
    Private Sub OnCreateOreButtonClick(sender As Object, e As EventArgs)
        Dim createOreDialog As New CreateOre(_global, _cadViewportControl)
        createOreDialog.Show(Me)
    End Sub

    Private Sub OnSelectFirstMesh(sender As Object, e As EventArgs) Handles ButtonX2.Click
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = "Select a mesh the check if first point is duplicated."
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        ' The handler is attached after the state change and detaches itself when it runs. Until
        ' then, any StateEnded raised by the manager calls it.
        _stateManager.ChangeState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf OnCheckMeshBoundaryFirstLastPointState

        _cadViewportControl.Enabled = True
        ' The form is hidden so the user can pick in the viewport. The StateEnded handler makes it
        ' visible again.
        Me.Visible = False
    End Sub

    Private Sub OnCheckMeshBoundaryFirstLastPointState(state As UIState)
        Dim meshes As List(Of AegisMesh)
        Dim selectedMesh As AegisMesh
        Dim boundaries As List(Of List(Of Point3))
        Dim numberOfBoundariesDuplicated As Integer
        Dim path As AegisPath

        Me.Visible = True
        ' Unsubscribes first, so later state endings from other flows do not run this check again.
        RemoveHandler _stateManager.StateEnded, AddressOf OnCheckMeshBoundaryFirstLastPointState

        meshes = SelectMeshState.getInstance.SelectionSet
        ' Works only when exactly one mesh is selected. Otherwise the form reappears with no
        ' output.
        If meshes.Count <> 1 Then Exit Sub

        If TypeOf meshes(0) Is AegisMesh Then
            selectedMesh = meshes(0)
            boundaries = selectedMesh.getBoundaries
            numberOfBoundariesDuplicated = 0
            Me.OutputTextbox.Text = $"Examning CAD mesh {selectedMesh.Id}"
            Me.OutputTextbox.AppendText(Environment.NewLine)
            Me.OutputTextbox.AppendText($"    Number of CAD mesh boundaries = {boundaries.Count}")
            Me.OutputTextbox.AppendText(Environment.NewLine)
            ' This is the last index, because the For loop includes its upper bound. With 3
            ' boundaries, index runs from 0 to 2.
            Dim numberOfBoundaries As Integer = boundaries.Count - 1

            For index = 0 To numberOfBoundaries
                Dim boundary = boundaries(index)

                Me.OutputTextbox.AppendText(String.Format("     Checking CAD mesh {0} has {1} points", index, boundary.Count))
                Me.OutputTextbox.AppendText(Environment.NewLine)

                ' A boundary with 0 or 1 points is counted as duplicated and not drawn. Every
                ' other boundary is added to the viewport as a black path named "Boundary n".
                If boundary.Count <= 1 Then
                    numberOfBoundariesDuplicated += 1
                Else
                    path = New AegisPath(boundary, Color.Black, String.Format("Boundary {0}", index), String.Empty)
                    _cadViewportControl.CADPaths.Add(path)
                End If
            Next
            ' The closed count is the total minus the duplicated count. For example, 5 boundaries
            ' with one single-point boundary gives 4.
            Me.OutputTextbox.AppendText(String.Format("    Number of CAD mesh boundaries closed = {0}", boundaries.Count - numberOfBoundariesDuplicated))
            If numberOfBoundariesDuplicated > 0 Then
                ' This is appended with no line break, so it continues the same line as the closed
                ' count.
                Me.OutputTextbox.AppendText(String.Format("    Number of CAD mesh boundaries duplicated = {0}", numberOfBoundariesDuplicated))
            End If
        End If

    End Sub

    Private Sub OnCloseMeshBoundariesButtonClick(sender As Object, e As EventArgs) Handles ButtonX3.Click
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = ""
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        _stateManager.ChangeState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf OnCloseMeshBoundariesState

        _cadViewportControl.Enabled = True
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' After a single-mesh selection, builds a new mesh from the selected one, closes its
    ''' boundaries and swaps it into the viewport.
    ''' </summary>
    Private Sub OnCloseMeshBoundariesState(state As UIState)
        Dim meshes As List(Of AegisMesh)
        Dim selectedMesh As AegisMesh
        Dim closedMesh As AegisMesh

        Me.Visible = True
        RemoveHandler _stateManager.StateEnded, AddressOf OnCloseMeshBoundariesState

        meshes = SelectMeshState.getInstance.SelectionSet
        If meshes.Count <> 1 Then Exit Sub

        If TypeOf meshes(0) Is AegisMesh Then
            selectedMesh = meshes(0)
            ' Boundaries are closed on the new instance, and the viewport then has the selected
            ' mesh removed and the new one added in its place.
            closedMesh = New AegisMesh(selectedMesh)
            Me.OutputTextbox.Text = String.Format("", selectedMesh.Id)
            Me.OutputTextbox.AppendText(Environment.NewLine)
            closedMesh.closeBoundaries()
            _cadViewportControl.CADMeshes.Remove(selectedMesh)
            _cadViewportControl.CADMeshes.Add(closedMesh)
            Me.OutputTextbox.AppendText("")
        End If
    End Sub

    ''' <summary>
    ''' Same selection pattern as the other mesh buttons, with OnCreateBoundariesState handling the
    ''' end of selection.
    ''' </summary>
    Private Sub OnCreateBoundariesButtonClick(sender As Object, e As EventArgs) Handles CreateBoundariesButton.Click
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = ""
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        _stateManager.ChangeState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf OnCreateBoundariesState

        _cadViewportControl.Enabled = True
        Me.Visible = False
    End Sub

End Class
