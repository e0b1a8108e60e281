' Pairs rings of two ring sets, loads surveyed-hole files and keeps the match grid and CAD preview
' in step. LoadWithReader drives the flow: SelectFormat builds the dialog filter, a reader is
' chosen by file extension and loads each selected file, and the layout is resized for IREDES
' files. It then moves through the source-scenario, target-selector and confirmation steps in that
' order. UpdateMatches pairs every ring of _ringSetB with a clone of every ring of _ringSetA, and
' UpdateRingsHoleBindings caches candidate hole pairs per match in _slotMatcher. UpdateGridRows
' writes matcher results into _matchesPerMather, and FilterGridmatchesForWpf redraws the viewport
' from the grid rows it is given.
#Region "Imports"


Imports Aegis.SureveyedHoles
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports Newtonsoft.Json
Imports System.IO
Imports System.Text
Imports UU_CAD
Imports UU_IO
Imports UUBase.Common.Core
Imports UUBase.Common.BindingList
Imports Aegis.Common

#End Region

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass

#Region "Fields and variables"
    Private _scenarioA As Scenario
    Private _projectA As Project
    Private _ringSetA As RingSet

    Private _scenarioB As Scenario
    Private _ringSetB As RingSet
    Private _ringSetBSurveyed As RingSet
    ''' <summary>
    ''' Extra holes drawn for each grid row, skipping those already in that row's surveyed ring.
    ''' </summary>
    Private _holesFromRingB As List(Of Hole)

    ''' <summary>
    ''' Set by LoadWithReader when the IREDES reader is chosen; it changes which surveyed holes
    ''' FilterGridmatchesForWpf draws.
    ''' </summary>
    Private _isIredesXml As Boolean
    Private _matcher As SurveyedHoles_Matcher

    ''' <summary>
    ''' Filled with RingMatch objects by UpdateMatches and cleared on each rebuild.
    ''' </summary>
    Private _matches As StromaBindingList(Of Object)

    ''' <summary>
    ''' UpdateGridRows reads this by RingMatch without checking the key, so an entry must exist for
    ''' every match it is given.
    ''' </summary>
    Private _matchesPerMather As Dictionary(Of RingMatch, StromaBindingList(Of HoleMatch))
    ''' <summary>
    ''' Candidate HoleMatch lists per RingMatch, built once by UpdateRingsHoleBindings and removed
    ''' when either ring of the match is missing.
    ''' </summary>
    Private _slotMatcher As Dictionary(Of RingMatch, StromaBindingList(Of Object))

    Private _rowChecker As Boolean
    ''' <summary>
    ''' UpdateGridRows calls RefreshBinding only while this is True.
    ''' </summary>
    Private _bindingIsCreated As Boolean
    Private _formatSelector As fileFormatSelector3

#End Region

#Region "Functions And Methods"

    ''' <summary>
    ''' Needs both rings and an existing _slotMatcher entry. For each surveyed hole the matcher's
    ''' planned hole is written into the HoleMatch that holds that same surveyed hole object. A
    ''' surveyed hole with no planned match, or with no such HoleMatch, leaves its row unchanged.
    ''' </summary>
    Private Sub UpdateGridRows(x As RingMatch)
        Dim PlannedHole As Hole
        Dim plannedHoleEnumerable As IEnumerable(Of HoleMatch)
        If Not x Is Nothing Then
            If Not x.SurveyedRing Is Nothing Then
                If Not x.PlannedRing Is Nothing Then
                    If _slotMatcher.ContainsKey(x) Then
                        _rowChecker = False
                        For Each SurveyedHole As Hole In x.SurveyedRing.Ring.Holes
                            PlannedHole = _matcher.FindMatchingHoleIDs(x.PlannedRing.Ring, SurveyedHole)
                            If IsNothing(PlannedHole) = False Then
                                plannedHoleEnumerable = _matchesPerMather(x).Where(Function(k) k.SurveyedHole Is SurveyedHole)
                                ' Indexing the query yields Nothing when no HoleMatch matched, so
                                ' this guard covers that case.
                                If plannedHoleEnumerable(0) IsNot Nothing Then
                                    plannedHoleEnumerable(0).PlannedHole = PlannedHole
                                End If
                            End If
                        Next
                        _rowChecker = True
                        If _rowChecker = True Then
                            If _bindingIsCreated Then
                                RefreshBinding()
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Builds the cross product, with _ringSetB as the outer loop. For example, 3 rings in B and 4
    ''' in A give 12 matches, ordered B1A1 to B1A4, then B2A1 and so on.
    ''' </summary>
    Private Sub UpdateMatches()
        _matches.Clear()
        For Each RingB As RingEntity In _ringSetB.RingEntities
            For Each RingA As RingEntity In _ringSetA.RingEntities
                ' Each pair gets its own RingEntity built from RingA.Ring.Clone, so no two matches
                ' share a planned RingEntity.
                Dim RingAClone As New RingEntity(RingA.Ring.Clone)
                _matches.Add(New RingMatch(RingAClone, RingB))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only builds once per RingMatch, so later calls keep the cached list. For example, 2 planned
    ''' holes, 3 surveyed holes and a slot with 1 hole give 2x3 + 1x3 = 9 HoleMatch entries.
    ''' </summary>
    Private Sub UpdateRingsHoleBindings(x As RingMatch)
        If x.PlannedRing IsNot Nothing AndAlso x.SurveyedRing IsNot Nothing Then
            If _slotMatcher.ContainsKey(x) = False Then
                _slotMatcher.Add(x, New StromaBindingList(Of Object))
                For Each PlannedHole As Hole In x.PlannedRing.Ring.Holes
                    For Each SurveyedHole As Hole In x.SurveyedRing.Ring.Holes
                        _slotMatcher(x).Add(New HoleMatch(SurveyedHole, PlannedHole))

                    Next

                Next
                ' Slot holes are appended after the ring's own holes and carry PlannedSlot, which
                ' marks them as slot candidates.
                If IsNothing(x.PlannedRing.Ring.Slot) = False Then
                    For Each plannedHole As Hole In x.PlannedRing.Ring.Slot.Holes
                        For Each SurveyedHole As Hole In x.SurveyedRing.Ring.Holes
                            Dim Z As New HoleMatch(SurveyedHole, plannedHole)
                            Z.PlannedSlot = x.PlannedRing.Ring.Slot
                            _slotMatcher(x).Add(Z)
                        Next

                    Next
                End If
            End If
        Else
            ' A match that has lost a ring drops its cached list, so a later call with both rings
            ' rebuilds it.
            If _slotMatcher.ContainsKey(x) Then
                _slotMatcher.Remove(x)
            End If
        End If

    End Sub

    Private Sub UpdateUIComponentsSize()
        ' The panel may only grow until the tree keeps its minimum width beside the splitter: an
        ' outer width of 1000, tree minimum 300 and splitter 6 give 694. A height of 0 leaves the
        ' height unlimited.
        LeftPanel.MaximumSize = New Size(OutterPanel.Width - ProjectTreeControl.MinimumSize.Width - ExpandableSplitterMain.Width, 0)
    End Sub

    ''' <summary>
    ''' Keeps the grid's bottom edge fixed and moves its top under whichever box stays visible. With
    ''' source box bottom 80, IREDES box bottom 200 and grid bottom 600, showing gives top 200 and
    ''' height 400, while hiding gives top 80 and height 520.
    ''' </summary>
    Private Sub UpdateUIComponentsSizeAndLocations(show As Boolean)
        Dim nn As Integer = SelectSourceGroupBox.Location.Y + SelectSourceGroupBox.Height
        Dim mm As Integer = IredesControls.Location.Y + IredesControls.Height

        'ringshole box
        Dim yy As Integer = RingsHolesGrids.Location.Y + RingsHolesGrids.Height
        If show Then       'visible
            RingsHolesGrids.Height = yy - mm
            RingsHolesGrids.Location = New System.Drawing.Point(RingsHolesGrids.Location.X, mm)
            IredesControls.Visible = True
        Else            'invisible
            RingsHolesGrids.Height = yy - nn
            'Select source group box
            RingsHolesGrids.Location = New System.Drawing.Point(RingsHolesGrids.Location.X, nn)

            'icontrols group box
            IredesControls.Visible = False
        End If
        ' Processes pending window messages so the new layout is painted before the load
        ' continues.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds every CAD path from scratch, so only the rows passed here remain on screen.
    ''' </summary>
    Private Sub FilterGridmatchesForWpf(items As System.Collections.IEnumerable)
        Me.CadViewport.CADPaths.Clear()
        Dim row As GridRow

        For Each obj As Object In items
            Dim ringMatch As RingMatch
            row = TryCast(obj, GridRow)
            If row Is Nothing Then
                ' The first item that is not a GridRow ends the loop, and later rows are not
                ' drawn; the viewport is still invalidated.
                Exit For
            Else
                ringMatch = CType(row.DataItem, RingMatch)
            End If

            If ringMatch IsNot Nothing Then
                If ringMatch.SurveyedRing IsNot Nothing Then
                    ' With IREDES data, surveyed holes are drawn only when the row also has a
                    ' planned ring; other formats always draw them.
                    If _isIredesXml = False OrElse (_isIredesXml AndAlso ringMatch.PlannedRing IsNot Nothing) Then

                        For Each surveyedHole As Hole In ringMatch.SurveyedRing.Ring.Holes
                            Me.CadViewport.CADPaths.AddRange(Me.DrawHole(surveyedHole))
                        Next
                    End If
                End If

                If ringMatch.PlannedRing IsNot Nothing Then
                    For Each HoleRingB As Hole In ringMatch.PlannedRing.Ring.Holes
                        Me.CadViewport.CADPaths.AddRange(Me.DrawHole(HoleRingB))
                    Next
                End If
            End If

            ' This runs once per drawn row, comparing _holesFromRingB against that row's surveyed
            ' holes.
            If _holesFromRingB IsNot Nothing AndAlso _holesFromRingB.Count > 0 AndAlso ringMatch IsNot Nothing AndAlso ringMatch.SurveyedRing IsNot Nothing Then
                Dim HolesFromRingBToDisplay = _holesFromRingB.Where(Function(h) ringMatch.SurveyedRing.Ring.Holes.Contains(h) = False)   'holes collection.
                For Each item In HolesFromRingBToDisplay
                    Dim LinearPaths = Me.DrawHole(item)
                    If LinearPaths.Count > 0 Then
                        Me.CadViewport.CADPaths.AddRange(LinearPaths)
                    End If
                Next
            End If
        Next

        CadViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns an OpenFileDialog filter with the requested format first, making it the default
    ''' entry, and the others joined by "|". For Csv the order is Csv, SurveyFiles, IREDES; for
    ''' SurveyFiles it is SurveyFiles, IREDES, Csv.
    ''' </summary>
    Private Function SelectFormat(fileFormatSelector As fileFormatSelector3) As String
        Log.Debug("SelectFormat")
        ' All three enum values are added, so every lookup below finds its key.
        Dim SupportedFormats As New Dictionary(Of fileFormatSelector3, String)

        SupportedFormats.Add(fileFormatSelector3.IredesQualityReport, My.Resources.UI_Strings.str_IREDES_Quality_Report_xml_xml)
        SupportedFormats.Add(fileFormatSelector3.SurveyFiles, String.Format(My.Resources.UI_Strings.str_Survey_Files, ProjectConstants.Aegis_SurveyHolesFileEntenstion))
        SupportedFormats.Add(fileFormatSelector3.Csv, My.Resources.UI_Strings.str_Comma_Separated_Values_csv_csv)
        Dim FilterBuilder As New StringBuilder

        If SupportedFormats.ContainsKey(fileFormatSelector) Then FilterBuilder.Append(SupportedFormats(fileFormatSelector))
        Log.Debug("fileFormatSelector ")
        Log.Debug(SupportedFormats(fileFormatSelector))

        ' These two checks read _formatSelector rather than the parameter; they agree because
        ' LoadWithReader passes _formatSelector.
        If _formatSelector <> fileFormatSelector3.SurveyFiles Then
            FilterBuilder.Append("|")
            FilterBuilder.Append(SupportedFormats(fileFormatSelector3.SurveyFiles))
            Log.Debug(ControlChars.Tab & "SurveyFiles ")
        End If

        If _formatSelector <> fileFormatSelector3.IredesQualityReport Then
            FilterBuilder.Append("|")
            FilterBuilder.Append(SupportedFormats(fileFormatSelector3.IredesQualityReport))
            Log.Debug(ControlChars.Tab & "Supported File Format ")
        End If

        If fileFormatSelector <> fileFormatSelector3.Csv Then
            FilterBuilder.Append("|")
            FilterBuilder.Append(SupportedFormats(fileFormatSelector3.Csv))
            Log.Debug("fileFormatSelector3.Csv ")

        End If
        Return FilterBuilder.ToString

    End Function

    Private Sub LoadWithReader()
        Dim SupportedFormats = SelectFormat(_formatSelector)
        Dim selectedFiles() As String = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Surveyed_Holes_File, SupportedFormats, True)

        ' Nothing means the dialog was cancelled, so nothing else changes.
        If selectedFiles Is Nothing Then
            Exit Sub
        End If
        UpdateStatusAndLicense()

        ' The first rule that matches wins, and its reader loads every selected file. The
        ' extension checks ignore case. If no rule matches, _reader keeps its previous value.
        If selectedFiles.Where(Function(f) f.EndsWith(ProjectConstants.Aegis_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)).Count() > 0 Then
            _isIredesXml = False
            _reader = New SurveyedHolesXMLReader2
        ElseIf selectedFiles.Where(Function(f) f.EndsWith(ProjectConstants.Iredes_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)).Count() > 0 Then
            _isIredesXml = True
            _reader = New UU_IO.SurveyedHolesIREDESReader()
        ElseIf selectedFiles.Where(Function(f) f.EndsWith(ProjectConstants.Csv_SurveyHolesFileEntenstion, StringComparison.InvariantCultureIgnoreCase)).Count() > 0 Then
            _isIredesXml = False
            _reader = New UU_IO.SurveyedHoleCSVPoint
        End If

        For Each filename In selectedFiles
            Try
                ' A reader or XML error affects only that file: its FileDetails entry is removed,
                ' the error is shown, and the next file is still loaded. Other exceptions
                ' propagate.
                _reader.Load(filename)
            Catch ex As Exception When TypeOf ex Is UU_IO.AbstractRingReader.RingReaderException OrElse TypeOf ex Is System.Xml.XmlException
                Dim file = _reader.FileDetails.Where(Function(fD) fD.Filename = filename).ElementAtOrDefault(0)
                If file IsNot Nothing Then
                    _reader.FileDetails.Remove(file)
                End If
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading, filename, ex.Message), My.Resources.UI_Strings.str_Surveyed_Hole_Import_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next
        If _reader.Warnings IsNot Nothing AndAlso _reader.Warnings.Count > 0 Then
            ' Warnings are gathered over all files and shown once after the loop.
            Dim Message = My.Resources.UI_Strings.str_Warnings_while_loading_surveyed_data.BulletPoints(_reader.Warnings, 10)
            MessageBox.Show(Me, Message.TrimMessage(Me.Font, 1000, 100), My.Resources.UI_Strings.str_Surveyed_Hole_Import_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Dim isTransformationEnabled = False
        If _isIredesXml Then
            Dim xmlReader = TryCast(_reader, UU_IO.SurveyedHolesIREDESReader)
            If xmlReader IsNot Nothing Then isTransformationEnabled = xmlReader.TransformationMatrixIncluded
        End If

        ' The IREDES controls are shown only for IREDES files whose reader reports no
        ' transformation matrix.
        UpdateUIComponentsSizeAndLocations(_isIredesXml AndAlso Not isTransformationEnabled)

        ' Built after failed files were removed, so only files that loaded are listed.
        Filenames = _reader.FileDetails.Select(Function(fD) fD.Filename).ToList()

        LoadRingHoleBinding()

        ' Each missing selection stops the flow at its own step, and ConfirmSelection runs only
        ' when source, surveyed target and target scenario are all set.
        If _scenarioA Is Nothing Then
            SourceScenario = _projectA.ActiveScenario
            Exit Sub
        End If

        If _ringSetBSurveyed Is Nothing Then
            LoadTargetSelector()
            Exit Sub
        End If

        If _scenarioB Is Nothing Then
            Exit Sub
        End If

        ConfirmSelection()

    End Sub
#End Region

    ''' <summary>The kinds of surveyed-hole files the file dialog offers.</summary>
    Private Enum fileFormatSelector3
        ''' <summary>
        ''' SurveyFiles is the enum's zero value, so an unassigned _formatSelector puts survey files
        ''' first in the filter.
        ''' </summary>
        SurveyFiles
        IredesQualityReport
        Csv
    End Enum

End Class
