' Debug and analysis tools on a child form: they trace mesh boundaries into the CAD viewport, dump
' ring planes and CAD paths, and export the active ring set's survey points to CSV or XML, either
' exactly or with random scatter. The new voxelize button hides the form, pushes the
' SelectMeshState singleton onto the state manager in aqmv and subscribes to its StateEnded event.
' Both StateEnded handlers detach themselves on arrival, read that singleton's SelectionSet and
' make the form visible again. Text output goes to OutputTextbox, whose content each dump
' replaces. File exports build the full text or XML tree in memory first, then write it to a file
' created or truncated with FileMode.Create.
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' State manager whose StateEnded event the selection handlers subscribe to and detach from;
    ''' the new voxelize flow pushes SelectMeshState onto it.
    ''' </summary>
    Private aqmv As StateManager
    ''' <summary>
    ''' CAD viewport: it receives traced boundary meshes, is passed to the prototype voxelize form,
    ''' and is enabled before a mesh selection so the user can pick in it.
    ''' </summary>
    Private aqmw As CADViewportControl

#Region "Debug Information"

    ''' <summary>
    ''' Runs when a mesh-selection state ends. The handler is removed before anything else, so it
    ''' fires once per subscription even when it exits early. Anything other than exactly one
    ''' selected mesh leaves the output untouched. Each boundary of the mesh becomes a path drawn in
    ''' purple in the viewport; a boundary whose path comes back Nothing is counted as failed rather
    ''' than aborting the loop.
    ''' </summary>
    Private Sub MeshSelectionEnded(ByVal state As UIState)
        Dim meshes As List(Of AegisMesh) = Nothing
        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf MeshSelectionEnded
        meshes = SelectMeshState.getInstance.SelectionSet
        If meshes.Count <> 1 OrElse Not (TypeOf meshes(0) Is AegisMesh) Then
            Exit Sub
        End If
        Dim m = meshes(0)
        OutputTextbox.Text = String.Format("Mesh {0}", m.Id)
        OutputTextbox.AppendText(Environment.NewLine)

        Dim boundaries = m.getBoundaries()
        Dim countParseFailed As Integer = 0
        For Each boundary In boundaries
            Dim path = Mesh.meshBoundaryPath(boundary)
            If path Is Nothing Then
                countParseFailed = countParseFailed + 1
                Continue For
            Else
                aqmw.CADMeshes.Add(New CADMesh(path, Drawing.Color.Purple))
            End If
        Next
        ' Extracted count is the total minus failures: 5 boundaries with 2 Nothing paths reports 3
        ' extracted, then 2 failed.
        OutputTextbox.AppendText(String.Format("{0} boundaries extracted.", boundaries.Count - countParseFailed))
        ' The failure message is appended only when at least one boundary failed.
        If countParseFailed <= 0 Then
            Exit Sub
        End If
        OutputTextbox.AppendText(String.Format("{0} failed to extract.", countParseFailed))

    End Sub
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        Me.ExportCadPaths()
    End Sub
    ''' <summary>
    ''' Writes every AegisPath of the active project to a new file in a folder the user picks, one
    ''' line per path.
    ''' </summary>
    Private Sub ExportCadPaths()
        If _global.ActiveProject.CADPaths Is Nothing OrElse _global.ActiveProject.CADPaths.Count = 0 Then
            Exit Sub
        End If

        Dim savePath As String
        Dim saveFolder As String = Aegis.Common.UserPrompts.BrowseFolderDialogPrompt(Me, "Select a folder for the exported paths", String.Empty)
        ' A cancelled or invalid folder choice fails this check, and nothing is written.
        If Not Directory.Exists(saveFolder) Then
            Exit Sub
        End If
        Dim defaultFilename As String = UUBase.Common.files.Paths.GenerateNewFileName(saveFolder, "Meshes", ".imesh")
        savePath = IO.Path.Combine(saveFolder, defaultFilename)

        Dim myBuilder As New Text.StringBuilder
        ' The header line ends with a tab before the line break.
        myBuilder.AppendFormat("# Aegis souce file.{0}", vbTab).AppendLine()
        ' The type filter means the DirectCast below cannot fail; CAD paths of other types are
        ' skipped silently.
        For Each myPath In _global.ActiveProject.CADPaths.Where(Function(p) TypeOf p Is AegisPath)
            Dim forceCastFromCadToAegisPath = DirectCast(myPath, AegisPath)
            myBuilder.AppendFormat(My.Resources.ProjectName_Format, forceCastFromCadToAegisPath.Id)

            For Each point In forceCastFromCadToAegisPath.points
                ' Index 0 is the tab, so each point is written as "x, y, z" followed by a tab, all
                ' on the path's line. Invariant culture keeps the decimal point from clashing with
                ' the comma separators.
                myBuilder.AppendFormat(Globalization.CultureInfo.InvariantCulture, "{1}, {2}, {3}{0}", vbTab, point.x, point.y, point.z)
            Next
            myBuilder.AppendLine()
        Next
        ' FileMode.Create truncates an existing file, so the seek to end below lands at position 0
        ' and the file holds only this export.
        Using myFileStream As New IO.FileStream(savePath, IO.FileMode.Create, IO.FileAccess.Write)
            Using myStreamWriter As New IO.StreamWriter(myFileStream, System.Text.Encoding.UTF8)
                myStreamWriter.BaseStream.Seek(0, SeekOrigin.End)
                myStreamWriter.Write(myBuilder.ToString)
                myStreamWriter.Flush()
            End Using
        End Using
        MessageBox.Show(Me, My.Resources.Aegis_DoneSaveSuccess)

    End Sub
    Private Sub ButtonX6_Click(sender As Object, e As EventArgs) Handles ButtonX6.Click
        DumpRingPlanes()
    End Sub
    ''' <summary>
    ''' Lists each ring of every ring set in every scenario of the active project: azimuth and dump
    ''' in degrees, then the ring's plane normal and its d term.
    ''' </summary>
    Private Sub DumpRingPlanes()
        If _global Is Nothing OrElse _global.ActiveProject Is Nothing Then
            Exit Sub
        End If

        Dim myPlane As UUBase.Common.Math.Geometry.Plane3
        Dim myNormalDescriptionStr As String

        Dim myBuilder As New Text.StringBuilder
        For Each myScenario In _global.ActiveProject.Scenarios
            For Each myRingSet In myScenario.RingSets
                myBuilder.AppendLine("=========")
                myBuilder.AppendFormat("Scenario {0}:RingSet {1}", myScenario.ID, myRingSet.ID).AppendLine()
                For Each myRingEntity In myRingSet.RingEntities
                    ' Radians to degrees: an azimuth of π/2 gives 90. Without a culture argument,
                    ' these values are formatted in the current culture.
                    Dim azrInDegree = (myRingEntity.Azimuth * 180 / Math.PI)
                    Dim dumpInDegree = (myRingEntity.Dump * 180 / Math.PI)
                    myBuilder.AppendFormat(" Ring {0}", myRingEntity.Id).AppendLine()
                    myBuilder.AppendFormat("{0}azr:{1}", vbTab, azrInDegree).AppendLine()
                    myBuilder.AppendFormat("{0}dmp:{1}", vbTab, dumpInDegree).AppendLine()
                    myPlane = myRingEntity.getPlane
                    myNormalDescriptionStr = String.Format("{0}, {1}, {2}", myPlane.normal.x, myPlane.normal.y, myPlane.normal.z)
                    myBuilder.AppendFormat("{0}Plane:", vbTab).AppendLine()
                    myBuilder.AppendFormat("{0}N:{1}", vbTab, myNormalDescriptionStr, myPlane.d).AppendLine()
                    myBuilder.AppendFormat("{0}Ori:{1}", vbTab, myPlane.d).AppendLine()

                Next
            Next
        Next
        ' Replaces the textbox content rather than appending to it.
        OutputTextbox.Text = myBuilder.ToString

    End Sub

#End Region

#Region "IMPORT/EXPORT TO FILE FOR ANALYSIS"

    ''' <summary>
    ''' Both CSV buttons export the active ring set of the active scenario; only the randomize flag
    ''' differs.
    ''' </summary>
    Private Sub btn_export_survey_csv_exact_Click(sender As Object, e As EventArgs) Handles btn_export_survey_csv_exact.Click
        ExportSurveyCsv(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)
    End Sub

    Private Sub btn_export_survey_csv_random_Click(sender As Object, e As EventArgs) Handles btn_export_survey_csv_random.Click
        ExportSurveyCsv(_global.ActiveProject.ActiveScenario.ActiveRingSet, True)
    End Sub

    ''' <summary>
    ''' Writes a header row, then one row per hole point of every ring, formatting through resource
    ''' templates. Nothing happens for a missing or empty ring set, or when the save dialog returns
    ''' an empty path, which is treated as a cancel.
    ''' </summary>
    Private Sub ExportSurveyCsv(ByVal activeRingSet As RingSet, ByVal randomizePoints As Boolean)
        If activeRingSet Is Nothing OrElse activeRingSet.RingCount = 0 Then
            Exit Sub
        End If

        Dim filename As String, SaveFilePath As String

        ' The default file name is the project-name template filled with the ring set ID, with
        ' unsafe characters replaced by underscores.
        filename = UUBase.Common.files.Paths.MakeSafeFilename(String.Format(My.Resources.ProjectName_Format, activeRingSet.ID), "_"c)
        SaveFilePath = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, String.Format("Save Survey Data to CSV file - Ring Set {0}", activeRingSet.ID), String.Format("{0}|*.{0}", My.Resources.StringFileExtensionCsv), filename)

        If String.IsNullOrEmpty(SaveFilePath) Then
            Exit Sub
        End If

        Dim timegenerated As Date = Date.UtcNow()
        Dim myDateTimeUTCStr = timegenerated.ToString(My.Resources.DateTime_RoundTrippable, Globalization.CultureInfo.InvariantCulture)
        Dim aRounding As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.AllDigits, 0.001)

        'begin writing output file.
        Dim myBuilder As Text.StringBuilder
        myBuilder = New Text.StringBuilder
        myBuilder.AppendFormat("{0}", My.Resources.StringHeadersCsv).AppendLine()

        For Each re In activeRingSet.RingEntities
            For Each hole In re.Ring.Holes
                For Each point In hole.Polyline.Points
                    Dim pointrounded As Point3
                    ' Exact export passes the coordinates straight to the format, with no
                    ' rounding; random export first sends each point through ScatterPoint.
                    If (randomizePoints = True) Then
                        pointrounded = ScatterPoint(point)
                    Else
                        pointrounded = point
                    End If

                    ' One CSV row per polyline point, so the ring, hole, radius, breakthrough and
                    ' comments columns repeat for every point of a hole. Invariant culture keeps the
                    ' decimal point from turning into the column separator in a comma-decimal locale.
                    myBuilder.AppendFormat(Globalization.CultureInfo.InvariantCulture, My.Resources.StringDetailCsv, re.Id, hole.Id, pointrounded.x, pointrounded.y, pointrounded.z, hole.Radius, hole.Breakthrough, hole.Comments)
                    myBuilder.AppendLine()
                Next
            Next
        Next
        'Write the string to file 
        Using myFileStream As New IO.FileStream(SaveFilePath, IO.FileMode.Create, IO.FileAccess.Write)
            Using myStreamWriter As New IO.StreamWriter(myFileStream, System.Text.Encoding.UTF8)
                myStreamWriter.BaseStream.Seek(0, SeekOrigin.End)
                myStreamWriter.Write(myBuilder.ToString)
                myStreamWriter.Flush()
            End Using
        End Using

        MessageBox.Show(Me, My.Resources.Aegis_DoneSaveSuccess)

    End Sub

    Private Sub btn_survey_xml_exact_Click(sender As Object, e As EventArgs) Handles btn_survey_xml_exact.Click
        SaveSurveyXml(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)
    End Sub

    Private Sub btn_survey_xml_random_Click(sender As Object, e As EventArgs)
        SaveSurveyXml(_global.ActiveProject.ActiveScenario.ActiveRingSet, True)
    End Sub
    'save survey data
    Private Sub SaveSurveyXml(ByVal activeRingSet As RingSet, ByVal randomizePoints As Boolean)
        ' Same guards as the CSV export. The document nests a project element with one attribute,
        ' then a header with the generation time and project type, then the ring set with its ID
        ' and one element per ring entity, holding the points of all its holes flattened in hole
        ' order.
        If activeRingSet Is Nothing OrElse activeRingSet.RingCount = 0 Then
            Exit Sub
        End If

        Dim filename As String, SaveFilePath As String
        Dim memStream As System.IO.FileStream
        filename = UUBase.Common.files.Paths.MakeSafeFilename(String.Format(My.Resources.ProjectName_Format, activeRingSet.ID), "_"c)
        SaveFilePath = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, String.Format("Save Survey Data to XML file - Ring Set {0}", activeRingSet.ID), String.Format("{0}|*.{0}", ProjectConstants.Aegis_SurveyHolesFileEntenstion), filename)
        If String.IsNullOrEmpty(SaveFilePath) Then
            Exit Sub
        End If
        Dim timegenerated As Date = Date.UtcNow()
        ' The UTC timestamp, formatted with the round-trip resource pattern and invariant culture,
        ' becomes the header's time element.
        Dim myDateTimeUTCStr = timegenerated.ToString(My.Resources.DateTime_RoundTrippable, Globalization.CultureInfo.InvariantCulture)
        ' One Rounding instance, built with 0.001, is shared by every point element, so all
        ' coordinates are formatted alike.
        Dim aRounding As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.AllDigits, 0.001)
        'first line with information about the current file. . entries like <?xml version="1.0" encoding="utf-8" standalone="yes"?>
        Dim aroot As New XDocument(New XDeclaration(My.Resources.FileXmlAttibuteSurveyLansaren005, My.Resources.StringFileXmlEncodingUtF8, Nothing), Nothing)
        'first main entry on document: project
        aroot.Add(New XElement(XName.Get(My.Resources.StringXmlNodeSurveyProject, My.Resources.StringFreeform),
                                New XAttribute(XName.Get(My.Resources.StringXmlAttributeSurveyProject, ""), My.Resources.StringFreeform),
                                New XElement(XName.Get(My.Resources.StringXmlNodeSurveyHeader, My.Resources.StringFreeform),
                                    New XElement(XName.Get(My.Resources.StringXmlNodeSurveyTime, My.Resources.StringFreeform), myDateTimeUTCStr),
                                    New XElement(XName.Get(My.Resources.StringXmlNodeSurveyName, My.Resources.StringFreeform), My.Resources.StringProjectType)),
                                New XElement(XName.Get(My.Resources.StringXmlNodeSurveyRingSet, My.Resources.StringFreeform),
                                    New XElement(XName.Get(My.Resources.StringXmlScenarioNameElementSurvey, My.Resources.StringFreeform), activeRingSet.ID),
                                    activeRingSet.RingEntities.Select(Function(r) New XElement(XName.Get(My.Resources.XMLTagSurveyDataRingEntityPoints, My.Resources.StringFreeform),
                                        r.Ring.Holes.SelectMany(Function(hole) hole.Polyline.Points).Select(Function(pt) If(randomizePoints, RandomizedPointToXml(r.Id, pt, aRounding), PointToXml(r.Id, pt, aRounding)))))
                )))
        ' The whole tree, including every scattered point, is already built before the file is
        ' opened, because XElement enumerates its LINQ content at construction. The Finally block
        ' disposes the file stream even if Save throws.
        memStream = New IO.FileStream(SaveFilePath, IO.FileMode.Create)
        Try
            'to create a StreamWriter without BOM.
            Dim myUTF8Encoding As Text.UTF8Encoding = New Text.UTF8Encoding(False)
            Dim memStreamWriter As IO.StreamWriter
            memStreamWriter = New IO.StreamWriter(memStream, myUTF8Encoding)
            aroot.Save(memStreamWriter)
        Finally
            memStream.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one point element holding the ring ID and x, y, z, each coordinate passed through the
    ''' caller's Rounding with invariant culture. Unlike the container elements, these names use no
    ''' namespace.
    ''' </summary>
    Private Function PointToXml(ByVal ringId As Integer, ByVal pointtoconvert As Point3, ByVal aRounding As UUBase.Common.Math.Rounding) As XElement
        Return New XElement(XName.Get(My.Resources.XMLTagSurveyDataDetailRingEntity, ""),
                                New XElement(XName.Get(My.Resources.XMLTagSurveyDataDetailRingEntityRing, ""), ringId),
                                New XElement(XName.Get(My.Resources.XMLTagSurveyDataDetailPointX, ""), aRounding.RoundToString(pointtoconvert.x, False, Globalization.CultureInfo.InvariantCulture)),
                                New XElement(XName.Get(My.Resources.XMLTagSurveyDataDetailPointY, ""), aRounding.RoundToString(pointtoconvert.y, False, Globalization.CultureInfo.InvariantCulture)),
                                New XElement(XName.Get(My.Resources.XMLTagSurveyDataDetailPointZ, ""), aRounding.RoundToString(pointtoconvert.z, False, Globalization.CultureInfo.InvariantCulture))
                )
    End Function
    ''' <summary>
    ''' One shared generator serves all scatter calls, so successive points draw from one sequence
    ''' rather than each call seeding a fresh Random.
    ''' </summary>
    Private Shared ReadOnly _surveyNoise As New Random()

    ''' <summary>
    ''' The point moved by a random amount of up to 0.1 m along each axis: the scatter of a
    ''' surveyed point that the random survey export writes instead of the designed one.
    ''' </summary>
    Private Function ScatterPoint(point As Point3) As Point3
        ' NextDouble lies in [0, 1), so each offset lies in [-0.1, 0.1): a draw of 0.75 gives
        ' (0.75 - 0.5) × 0.2 = 0.05. Each axis draws independently.
        Return New Point3(point.x + (_surveyNoise.NextDouble() - 0.5) * 0.2,
                          point.y + (_surveyNoise.NextDouble() - 0.5) * 0.2,
                          point.z + (_surveyNoise.NextDouble() - 0.5) * 0.2)
    End Function

    ''' <summary>
    ''' Scatters first, then rounds and formats, so random and exact XML share one element layout.
    ''' The CSV export instead hands the scattered point to its row template with no Rounding
    ''' instance.
    ''' </summary>
    Private Function RandomizedPointToXml(ByVal ringId As Integer, ByVal pointtoconvert As Point3, ByVal aRounding As UUBase.Common.Math.Rounding) As XElement
        Dim pointroudned As Point3
        pointroudned = ScatterPoint(pointtoconvert)
        Return PointToXml(ringId, pointroudned, aRounding)
    End Function

    ' end of output functions 
#End Region

    ''' <summary>
    ''' Opens the prototype voxelize form as a modeless window owned by this form, handing it the
    ''' viewport.
    ''' </summary>
    Private Sub btn_old_voxelize_Click(sender As Object, e As EventArgs) Handles btn_old_voxelize.Click

        Dim myform As New PrototypeVoxelizeMeshForm(_global, aqmw)
        DirectCast(myform, Form).Show(Me)

    End Sub

    ''' <summary>
    ''' Prepares the shared SelectMeshState for exactly one mesh, clearing any earlier selection
    ''' from the singleton, and pushes it. It then hides this form while the user picks in the
    ''' enabled viewport; VoxelizeMeshSelectionEnded restores the form.
    ''' </summary>
    Private Sub btn_new_voxelize_Click(sender As Object, e As EventArgs) Handles btn_new_voxelize.Click

        '' PROTOTYPE VOXEL 

        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.Aegis_MeshSelectionPromptSingleOnly

        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        aqmv.PushState(SelectMeshState.getInstance)
        AddHandler aqmv.StateEnded, AddressOf VoxelizeMeshSelectionEnded

        aqmw.Enabled = True
        Me.Visible = False

    End Sub
    ''' <summary>
    ''' Detaches first, so the handler runs once per selection round. With nothing selected, it just
    ''' shows the form again. Otherwise it opens the voxelize form on the first selected mesh, the
    ''' only one given DesiredNumberOfMeshes of 1. Show is modeless, so this form reappears
    ''' alongside the new one.
    ''' </summary>
    Private Sub VoxelizeMeshSelectionEnded(state As UIState)
        RemoveHandler aqmv.StateEnded, AddressOf VoxelizeMeshSelectionEnded

        If SelectMeshState.getInstance.SelectionSet.Count = 0 Then
            Me.Visible = True
            Exit Sub
        End If
        Dim mesh = SelectMeshState.getInstance.SelectionSet(0)
        Dim subform = New VoxelizeMeshForm(_global, mesh)
        DirectCast(subform, Form).Show(Me)
        Me.Visible = True
    End Sub

    Private Sub btn_clear_debug_output_Click(sender As Object, e As EventArgs)

    End Sub
End Class
