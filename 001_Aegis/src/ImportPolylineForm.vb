Imports Aegis.TopicIds
Imports Aegis.Common.UserPrompts
Imports calmeZo.Utilities.Colors
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UU_CAD
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UU_IO.Datamine
Imports UU_IO.Datamine.Readers
Imports UU_IO.Surpac.Readers

Public Class ImportPolylineForm
    Private polylineFiles As New List(Of String)

    Public Sub New(globalSettings As GlobalSettings)
        InitializeComponent()
        _global = globalSettings
        AddHandler fileNameStromaTextbox.Click, AddressOf fileNameStromaTextbox_Click
        AddHandler HelpButtonClicked, AddressOf OpenFileForm_HelpButtonClicked
    End Sub
    ''' <summary>
    ''' Each selected file is handled on its own. Missing files and unmatched extensions add
    ''' nothing, and the extension match ignores case.
    ''' </summary>
    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        'Here we are reading in the strings and entering it in the project
        For Each file In polylineFiles
            'added because multi file selection will result in bad names, this way we will pass them all
            If (System.IO.File.Exists(file)) Then
                'these get removed because when we have multiple paths they will want to join
                Dim polyPaths As New List(Of AegisPath)
                'the extension of the file
                Dim extension As String = System.IO.Path.GetExtension(file)
                ' The bare file name serves as both path name and group name.
                Dim nameNoExtension As String = System.IO.Path.GetFileNameWithoutExtension(file)
                If (String.Compare(extension, ProjectConstants.Mesh_DatamineFileExtension, True) = 0) Then 'Just Mesh file for now
                    Dim useMetricUnits As Boolean = Not imperialRadioButton.Checked 'Strings will not import to autoCAD unless it is in meters
                    ' Imperial input is converted from feet to metres while reading. Metric passes
                    ' no converter, so coordinates are taken as they are.
                    Dim conversion As UnitConverter = If(useMetricUnits, Nothing, New LengthConverter(Length.Unit.ft, Length.Unit.m)) 'We need it in meters so we convert here.
                    Dim stringReader = New StringReader(file, conversion) 'We don't want to scale anything, that is done on import.
                    stringReader.Read()
                    Dim counter As Integer = 0
                    ' With several strings each name gets a two-digit counter starting at 01. A
                    ' single string keeps the bare file name.
                    If stringReader.Strings.Count > 1 Then 'This is a multi polyline
                        For Each strng In stringReader.Strings
                            counter += 1
                            ' Strings read with no colour come back as Color.Empty and are drawn
                            ' black instead.
                            Dim strngColor As Color = If(strng.ImportedColor <> color.Empty, strng.ImportedColor, Color.Black) 'because this is what 0,0,0 will bring us back with
                            Dim polypath = New AegisPath(strng.points, strngColor, String.Format(My.Resources.UI_Strings.str_lblMixerBoundary_desc, nameNoExtension, counter.ToString("D2")), file) With {
                                .GroupName = nameNoExtension}
                            ' Zero-length paths are dropped, but the counter has already advanced,
                            ' so numbering can skip, e.g. 01, 03.
                            If ((polypath IsNot Nothing) AndAlso (polypath.length > 0)) Then
                                ActiveProject.CADPaths.Add(polypath)
                                polyPaths.Add(polypath)
                            End If
                        Next
                    ElseIf stringReader.Strings.Count = 1 Then 'It is important to treat this one on its own, otherwise we get multiple layers
                        Dim strng = stringReader.Strings(0)
                        Dim strngColor As Color = If(strng.ImportedColor <> color.Empty, strng.ImportedColor, Color.Black) 'because this is what 0,0,0 will bring us back with
                        Dim polypath = New AegisPath(strng.points, strngColor, nameNoExtension, file) With {
                            .GroupName = nameNoExtension}
                        If ((polypath IsNot Nothing) AndAlso (polypath.length > 0)) Then
                            ActiveProject.CADPaths.Add(polypath)
                            polyPaths.Add(polypath)
                        End If
                    End If
                ElseIf (String.Compare(extension, ProjectConstants.Mesh_DXFFileExtension, True) = 0) Then
                    Dim useMetricUnits = Not imperialRadioButton.Checked 'Strings will not import to autoCAD unless it is in meters
                    Dim conversion As UnitConverter = If(useMetricUnits, Nothing, New LengthConverter(Length.Unit.ft, Length.Unit.m)) 'We need it in meters so we convert here.
                    Dim dxfDocument = New DXFDocument(conversion) 'We don't want to scale anything, that is done on import.
                    dxfDocument.Read(file)
                    ' The counter is per layer and shared by lines and polylines of the same file.
                    ' The first item on a layer gets 0, so its name carries no number, and the
                    ' next gets 1.
                    Dim layerCount As New Dictionary(Of String, Integer)
                    ' A DXF without an entities section imports nothing.
                    If dxfDocument.Sections.ContainsKey(DXFDocument.Entities_Section) Then
                        Dim sect = dxfDocument.Sections(DXFDocument.Entities_Section)
                        If ((sect.Lines IsNot Nothing) AndAlso (sect.Lines.Count > 0)) Then
                            For Each line In sect.Lines
                                If layerCount.ContainsKey(line.Layer) Then
                                    layerCount(line.Layer) += 1
                                Else
                                    layerCount(line.Layer) = 0
                                End If
                                Dim pts = New List(Of Point3)
                                pts.Add(line.StartPoint.ToPoint3)
                                pts.Add(line.EndPoint.ToPoint3)
                                ' A new wheel colour is taken for every line, even one whose path
                                ' is then dropped.
                                Dim strng As AegisPath = GetPath(file, line.Layer, layerCount(line.Layer), pts, ColorWheel.GetNextColor)
                                If ((strng IsNot Nothing) AndAlso (strng.length > 0)) Then
                                    ActiveProject.CADPaths.Add(strng)
                                    polyPaths.Add(strng)
                                End If
                            Next
                        End If
                        If ((sect.Polylines IsNot Nothing) AndAlso (sect.Polylines.Count > 0)) Then
                            For Each polyline In sect.Polylines
                                ' Polylines without vertices are skipped before the layer counter
                                ' moves, so they take no number. Lines always take one, even if
                                ' their path is dropped later.
                                If ((polyline.Vertices IsNot Nothing) AndAlso (polyline.Vertices.Count <> 0)) Then
                                    If layerCount.ContainsKey(polyline.Layer) Then
                                        layerCount(polyline.Layer) += 1
                                    Else
                                        layerCount(polyline.Layer) = 0
                                    End If
                                    Dim verts As New List(Of Point3)
                                    For Each vert In polyline.Vertices
                                        verts.Add(vert.ToPoint3)
                                    Next
                                    ' A closed polyline repeats its first vertex to close the
                                    ' ring. Four vertices become five points.
                                    If polyline.IsClosed Then
                                        verts.Add(verts(0))
                                    End If
                                    Dim polypath As AegisPath = GetPath(file, polyline.Layer, layerCount(polyline.Layer), verts, ColorWheel.GetNextColor)
                                    If ((polypath IsNot Nothing) AndAlso (polypath.length > 0)) Then
                                        ActiveProject.CADPaths.Add(polypath)
                                        polyPaths.Add(polypath)
                                    End If
                                End If
                            Next
                        End If
                    End If
                ElseIf (String.Compare(extension, ProjectConstants.Surpac_STRFileExtension, True) = 0) Then
                    Dim useMetricUnits = Not imperialRadioButton.Checked 'Strings will not import to autoCAD unless it is in meters
                    Dim conversion As UnitConverter = If(useMetricUnits, Nothing, New LengthConverter(Length.Unit.ft, Length.Unit.m)) 'We need it in meters so we convert here.
                    Dim reader As New StringFileReader(file, conversion)
                    reader.Read()
                    Dim I As Integer = 0
                    Dim layerName As String = System.IO.Path.GetFileNameWithoutExtension(file)
                    If reader.Strings.Count > 1 Then 'This is a multi polyline
                        ' Surpac strings always take wheel colours, not colours from the file.
                        For Each strng As PiecewiseLinearPath3 In reader.Strings
                            I += 1
                            Dim polylineToImport As New AegisPath(strng.points, ColorWheel.GetNextColor, String.Format(My.Resources.UI_Strings.str_lblMixerBoundary_desc, layerName, I.ToString("D2")), file) With {.GroupName = layerName}
                            If ((polylineToImport IsNot Nothing) AndAlso (polylineToImport.length > 0)) Then
                                ActiveProject.CADPaths.Add(polylineToImport)
                                polyPaths.Add(polylineToImport)
                            End If
                        Next
                    ElseIf reader.Strings.Count = 1 Then 'It is important to treat this one on its own, otherwise we get multiple layers
                        Dim polylineToImport As New AegisPath(reader.Strings(0).points, ColorWheel.GetNextColor, layerName, file) With {.GroupName = layerName}
                        If ((polylineToImport IsNot Nothing) AndAlso (polylineToImport.length > 0)) Then
                            ActiveProject.CADPaths.Add(polylineToImport)
                            polyPaths.Add(polylineToImport)
                        End If
                    End If
                End If
                'A single imported path gets no group name
                If (polyPaths.Count = 1) Then
                    For Each path As AegisPath In polyPaths
                        path.GroupName = String.Empty
                    Next
                End If

            End If
        Next
        ' The form closes once every file has been tried, whether or not anything was imported.
        Me.Close()
    End Sub

    Private Sub abortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub chooseFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chooseFileButton.Click
        Me.ChooseFile()
    End Sub

    Private Sub fileNameStromaTextbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ChooseFile()
    End Sub

    Private Sub ChooseFile()
        ' All three extensions are offered together in one filter string.
        Dim files As String = String.Format("{0}, {1}, {2}|*{0};*{1};*{2}", ProjectConstants.Mesh_DXFFileExtension, ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension)
        Dim filenames() As String = OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_File_to_Import, files, True)
        ' Pending messages are processed so the form repaints after the dialog closes, before the
        ' list is built.
        Application.DoEvents()
        ' A cancelled or empty selection keeps the previous file list and textbox text.
        If ((filenames IsNot Nothing) AndAlso (filenames.Length <> 0)) Then
            ' A new selection replaces the earlier list rather than adding to it.
            polylineFiles = New List(Of String)
            For Each file As String In filenames
                polylineFiles.Add(file)
            Next
            'We will format this so that the textbox shows everything
            fileNameStromaTextbox.Text = String.Join("; ", polylineFiles)
        End If
    End Sub

    Private Sub OpenFileForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(HelpTopicIds.IDH_TOPIC_IMPORT_POLYLINES_WINDOW)
    End Sub

    ''' <summary>
    ''' Builds the path name from file and layer, comparing them case-insensitively. For file "pit"
    ''' and layer "crest", count 0 gives "pit-crest" and count 2 gives "pit-crest-2". For layer
    ''' "pit", count 0 gives "pit" and count 1 gives "pit-1".
    ''' </summary>
    Private Function GetPath(ByVal filepath As String, ByVal layer As String, ByVal stringCount As Integer, ByVal points As List(Of Point3), ByVal color As Color) As AegisPath
        'give us the full path, we'll get just the name out of it though
        Dim fN As String = System.IO.Path.GetFileNameWithoutExtension(filepath)
        'start with the layer
        Dim name As String = layer
        If stringCount <= 0 Then 'Here we will check to see if we need to append a number on the end of the file name (we are done with that now).
            If String.Compare(fN, name, True) <> 0 Then 'If the name is the same as the layer you do not want to show it twice.
                name = String.Format("{0}-{1}", fN, layer) 'we will start with the parent (file name), this could be very useful
            End If
        Else 'this is important, we want to show multi strings from the same layer
            If String.Compare(fN, name, True) = 0 Then 'Here we will check to see if we need to append a number on the end of the file name (we are done with that now).
                name = String.Format("{0}-{1}", name, stringCount)
            Else
                name = String.Format("{0}-{1}-{2}", fN, layer, stringCount) 'this has the file as grandparent name, and is still unique (because the number will come after the parent)
            End If
        End If
        ' The group is the file name. The caller clears it when the file gives only one path.
        Return New AegisPath(points, color, name, filepath) With {.GroupName = fN}
    End Function
End Class
