' Imports a Datamine ring file into the active project, exports the active ring set back to
' Datamine ring rows (with or without pivot coordinates), and writes a collar CSV. Every handler
' first calls qtz with the clicked button, then works on the shared ActiveProject and, for the
' ring handlers, a fresh BasicDebugOutputControl placed in panel_preview. Import builds a new
' scenario with one path and one ring set and makes both active. The export handlers read
' ActiveProject.ActiveScenario.ActiveRingSet, so an import followed by an export writes the rings
' just read.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports UU_IO.Datamine
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports Aegis.Common

Imports System.IO
Imports System.Text

Imports UU_IO.Datamine.Writers
Imports UU_IO.Datamine.Readers

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass

#Region "Load Datamine"

    ''' <summary>The open-file filter of Datamine files.</summary>
    Private ReadOnly Property datamineFilter As String
        Get
            ' The filter string is built from the project's list of supported Datamine extensions,
            ' so both open prompts accept the same file types.
            Return ProjectConstants.ConstructExtensionFilter(ProjectConstants.SupportedExtensions.Datamine)
        End Get
    End Property

    ''' <summary>Asks for a file to open, under the given title and filter; Nothing when cancelled.</summary>
    Private Function PromptSourceFile(title As String, filter As String) As String
        ' The Using block disposes the dialog after the result is read; CheckFileExists stops the
        ' user from confirming a name that does not exist.
        Using dialog As New OpenFileDialog() With {.Title = title, .Filter = filter, .CheckFileExists = True}
            Return If(dialog.ShowDialog(Me) = DialogResult.OK, dialog.FileName, Nothing)
        End Using
    End Function

    ''' <summary>Asks for a Datamine file to open; Nothing when cancelled.</summary>
    Private Function PromptForDatamineFile() As String
        ' Same prompt as the one selectDatamineRing builds inline.
        Return PromptSourceFile("Select datamine file", datamineFilter)
    End Function

    ''' <summary>
    ''' Reads rings from a Datamine file and turns each one into a RingEntity in a new scenario and
    ''' ring set. Every ring's origin becomes a point of the ring set's path, and each Datamine hole
    ''' becomes a hole built from its ordered points.
    ''' </summary>
    Private Sub selectDatamineRing(ByVal sender As Object, ByVal e As EventArgs)

        qtz(CType(sender, ButtonItem))

        ' Any earlier preview is removed so the per-ring log of this import starts empty.
        panel_preview.Controls.Clear()
        Dim sourcePreviewControl = New BasicDebugOutputControl()
        panel_preview.Controls.Add(sourcePreviewControl)

        Dim FilePath = PromptSourceFile("Select datamine file", datamineFilter)

        ' A cancelled prompt returns Nothing, and File.Exists gives False for Nothing, so
        ' cancelling leaves the project unchanged.
        If Not IO.File.Exists(FilePath) Then Return

        Dim reader = New UU_IO.Datamine.Readers.DatamineRingReader(FilePath, Nothing)
        reader.Read()

        ' Both empty checks come before any change to the project, so a file without rings adds no
        ' scenario, path or ring set.
        If reader.Rings Is Nothing Then Return

        If reader.Rings.Count = 0 Then Return

        ' The new scenario is made active so the export handlers and the rest of the form work on
        ' the imported rings.
        Dim currentScenario = New Scenario("Imported Scenario")
        ActiveProject.Scenarios.Add(currentScenario)
        ActiveProject.ActiveScenario = currentScenario

        ' The path runs through the ring origins in file order; the Rings count was checked above,
        ' so this never returns Nothing here.
        Dim pathFromRingCenters As PiecewiseLinearPath3 = GetCenterPointPath(reader.Rings)

        Dim myPath As AegisPath = New AegisPath(pathFromRingCenters.points, Colors.ColorWheel.GetNextColor(), "Imported Path", FilePath)

        ActiveProject.CADPaths.Add(myPath)
        ' The ring set is tied to the path just added and to the project's drill, with the file
        ' path recorded as its source.
        Dim currentRingset = New RingSet("Imported Ringset", RingSet.SourceType.Imported, FilePath, myPath, ActiveProject.Drill)

        currentRingset.Visible = True

        currentScenario.RingSets.Add(currentRingset)
        currentScenario.ActiveRingSet = currentRingset

        ' One RingEntity is built per Datamine ring, in file order, and the ring's name is logged
        ' before it is processed.
        For Each rng In reader.Rings
            sourcePreviewControl.RichTextBox1.AppendText(String.Format("Processing ring:  {0}{1}", rng.Name, Environment.NewLine))

            'Implementation Note:  generte X on pivot plane using datamine azimuth (clockwise from north), and Y on pivot plane using dip
            'Assumes pivot plane is parallel to ring reference plane (i.e. normal vector is the same)

            Dim pivotPlaneNormal = Vector3.CreateNormalVector(rng.Azimuth * Math.PI / 180 + (Math.PI / 2), (Math.PI / 2) - rng.Dip * Math.PI / 180)

            ' The ring's plane passes through the Datamine origin, which is also used below as the
            ' pivot of every hole.
            Dim pivotPlane = New Plane3(rng.Origin, pivotPlaneNormal)

            Dim aegisRing = New Ring()

            aegisRing.plane = pivotPlane
            aegisRing.Id = rng.Name

            For Each dmh In rng.Holes

                Dim ptList = New List(Of Point3)

                ' Points are sorted by their index in place so the polyline follows the Datamine
                ' point order, whatever order the reader stored them in.
                dmh.Value.Points.Sort(Function(p1, p2) p1.index.CompareTo(p2.index))

                For Each pt In dmh.Value.Points
                    ptList.Add(New Point3(pt.x, pt.y, pt.z))
                Next

                'Note: for now, not specifying actual pivot
                aegisRing.Holes.Add(UUBase.Common.Core.HoleFactory.NewHoleFromPolyline(dmh.Value.Name, ptList, 0.05, False, String.Empty, False))

                'perhaps revise if actual pivot is known, to improve accuracy of the inferred pivot
                If aegisRing.PivotPoints.Contains(rng.Origin) = False Then
                    ' Each hole of a ring adds the same origin, so the Contains check keeps a
                    ' single pivot point per ring.
                    aegisRing.PivotPoints.Add(rng.Origin)
                End If

            Next

            ' The new entity takes the project's drilling, loading and priming parameters, so
            ' every imported ring starts with the same settings.
            Dim aegisRingEntity = New RingEntity(aegisRing)

            aegisRingEntity.DrillingParameters = ActiveProject.DrillingParameters
            aegisRingEntity.LoadingParameters = ActiveProject.LoadingParameters
            aegisRingEntity.PrimingParameters = ActiveProject.PrimingParameters

            aegisRingEntity.Visible = True
            aegisRingEntity.Downholes = True

            aegisRingEntity.ManuallyUpdateHoleLocked(True)
            aegisRingEntity.notifyGeometryChange()

            currentRingset.RingEntities.Add(aegisRingEntity)
        Next

        ' The first imported ring is selected when at least one ring was added.
        If currentRingset.RingEntities.Count > 0 Then
            currentRingset.SelectedRing = currentRingset.RingEntities.First()
        End If

    End Sub

    ''' <summary>
    ''' Returns a piecewise linear path through the origins of the given rings, in list order; an
    ''' empty or missing list gives Nothing.
    ''' </summary>
    Private Function GetCenterPointPath(ByVal rings As List(Of UU_IO.Datamine.DatamineRing)) As PiecewiseLinearPath3
        If rings Is Nothing OrElse rings.Count = 0 Then Return Nothing

        Dim centersAlongPath As New List(Of Point3)

        For Each datamineRing As UU_IO.Datamine.DatamineRing In rings
            centersAlongPath.Add(datamineRing.Origin)
        Next

        Return New PiecewiseLinearPath3(centersAlongPath)

    End Function

#End Region

#Region "Write datamine"

    ''' <summary>
    ''' Flattens the active ring set into one row per hole point and writes them through
    ''' DatamineRingWriter; the rows carry ring orientation and origin but no pivot.
    ''' </summary>
    Private Sub writeDatamineRing(ByVal sender As Object, ByVal e As EventArgs)

        qtz(CType(sender, ButtonItem))

        panel_preview.Controls.Clear()
        Dim sourcePreviewControl = New BasicDebugOutputControl()
        panel_preview.Controls.Add(sourcePreviewControl)

        sourcePreviewControl.RichTextBox1.Clear()

        ' Each missing link of ActiveProject, ActiveScenario and ActiveRingSet is reported in the
        ' preview by name, and nothing is written.
        If ActiveProject Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject is null"
            Exit Sub
        End If

        If ActiveProject.ActiveScenario Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject.ActiveScenario is null"
            Exit Sub
        End If

        If ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject.ActiveScenario.ActiveRingSet is null"
            Exit Sub
        End If

        Dim rngst As List(Of RingSet) = ActiveProject.ActiveScenario.RingSets.ToList

        If rngst Is Nothing OrElse rngst.Count = 0 Then
            sourcePreviewControl.RichTextBox1.Text = "No ringsets found.  Select a ringset in the datamanager"
            Exit Sub
        End If

        Dim rstx As RingSet = ActiveProject.ActiveScenario.ActiveRingSet

        ' A ring set with no rings is refused before the save prompt, so no empty file is created.
        If rstx.RingEntities Is Nothing OrElse rstx.RingEntities.Count = 0 Then
            sourcePreviewControl.RichTextBox1.Text = "Selected ringset has no rings.  Aborting save."
            Exit Sub
        End If

        sourcePreviewControl.RichTextBox1.AppendText(" ")

        sourcePreviewControl.RichTextBox1.Text = "Processing Rings"

        ' All rows are collected before the save prompt; cancelling the prompt discards them.
        Dim rngExport As New List(Of DatamineRingWriter.DatamineRingRows)

        Dim ringCount = 1
        Dim holeCount = 1

        ' ringCount and holeCount run over the whole ring set, while pattern restarts at 1 for
        ' each ring and pointNumber for each hole. With rings of 3 and 2 holes, the first hole of
        ' ring 2 gets RING 2, HOLE 1, PVALUE 4.
        For Each rng As RingEntity In rstx.RingEntities
            Dim pattern = 1

            For Each currentHole In rng.Ring.Holes

                Dim pointNumber = 1

                For Each ptn2 In currentHole.Polyline.Points

                    Dim row As New DatamineRingWriter.DatamineRingRows

                    With row

                        ' Angles are stored in radians and written in degrees with a quarter turn
                        ' removed from azimuth and added to dip. An Azimuth of π gives 90; a Dump
                        ' of 0 gives 90.
                        .AZIMUTH = (rng.Azimuth - (Math.PI / 2)) * 180 / Math.PI
                        .DIP = (rng.Dump + (Math.PI / 2)) * 180 / Math.PI

                        .XORIG = rng.ReferencePoint.x
                        .YORIG = rng.ReferencePoint.y
                        .ZORIG = rng.ReferencePoint.z
                        .PVALUE = holeCount
                        .RING = ringCount
                        .HOLE = pattern

                        .XP = ptn2.x
                        .YP = ptn2.y
                        .ZP = ptn2.z
                        .PTN = pointNumber

                    End With

                    rngExport.Add(row)
                    pointNumber += 1

                Next

                pattern = pattern + 1
                holeCount = holeCount + 1

            Next

            ringCount = ringCount + 1

        Next

        ' The filter is built from the project's Datamine mesh extension.
        Dim filePath As String = UserPrompts.SaveFileDialogPrompt(Me, "Enter datamine file to save", String.Format("Text files (*.{0})|*.{0}", ProjectConstants.Mesh_DatamineFileExtension))

        If String.IsNullOrEmpty(filePath) Then Return

        ' The scale factor is 1 for metric projects; otherwise it is the number of feet in one
        ' metre, passed to the writer.
        Dim ringWriter As New DatamineRingWriter(filePath, rngExport, If(ActiveProject.Metric, 1, Length.Convert(1, Length.Unit.Meter, Length.Unit.Foot)))

        ringWriter.write()

        sourcePreviewControl.RichTextBox1.AppendText(" ")
        sourcePreviewControl.RichTextBox1.AppendText("done")

    End Sub

    ''' <summary>
    ''' Works like writeDatamineRing, but its DmRngMh rows also carry each hole's pivot point.
    ''' </summary>
    Private Sub writeDatamineRingWithPivot(ByVal sender As Object, ByVal e As EventArgs)

        Dim sourcePreviewControl As BasicDebugOutputControl

        qtz(CType(sender, ButtonItem))

        panel_preview.Controls.Clear()
        sourcePreviewControl = New BasicDebugOutputControl
        panel_preview.Controls.Add(sourcePreviewControl)

        sourcePreviewControl.RichTextBox1.Clear()

        If ActiveProject Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject is null"
            Exit Sub
        End If

        If ActiveProject.ActiveScenario Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject.ActiveScenario is null"
            Exit Sub
        End If


        If ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            sourcePreviewControl.RichTextBox1.Text = "ActiveProject.ActiveScenario.ActiveRingSet is null"
            Exit Sub
        End If

        'allow export when surveyed points is the only ringset in the project
        Dim rngst As List(Of RingSet) = ActiveProject.ActiveScenario.RingSets.ToList

        If rngst Is Nothing OrElse rngst.Count = 0 Then
            sourcePreviewControl.RichTextBox1.Text = "No ringsets found.  Select a ringset in the datamanager"
            Exit Sub
        End If

        Dim rstx As RingSet = ActiveProject.ActiveScenario.ActiveRingSet

        If rstx.RingEntities Is Nothing OrElse rstx.RingEntities.Count = 0 Then
            sourcePreviewControl.RichTextBox1.Text = "Selected ringset has no rings.  Aborting save."
            Exit Sub
        Else
            sourcePreviewControl.RichTextBox1.AppendText(" ")
        End If

        sourcePreviewControl.RichTextBox1.Text = "Processing Rings"

        Dim rngExport As New List(Of DmRngMh.RingRow)

        Dim ringCount = 1
        Dim holeCount = 1

        For Each rng As RingEntity In rstx.RingEntities
            Dim pattern = 1

            For Each currentHole In rng.Ring.Holes

                Dim pointNumber = 1

                ' The pivot is looked up once per hole and repeated on every point row of that
                ' hole.
                Dim pivot As Point3 = RingEntityAccessors.FindPivot(rng, currentHole)

                For Each ptn2 In currentHole.Polyline.Points

                    Dim row As New DmRngMh.RingRow

                    With row

                        .AZIMUTH = (rng.Azimuth - (Math.PI / 2)) * 180 / Math.PI
                        .DIP = (rng.Dump + (Math.PI / 2)) * 180 / Math.PI

                        .XORIG = rng.ReferencePoint.x
                        .YORIG = rng.ReferencePoint.y
                        .ZORIG = rng.ReferencePoint.z
                        .PVALUE = holeCount
                        .RING = ringCount
                        .HOLE = pattern

                        .XPIVOT = pivot.x
                        .YPIVOT = pivot.y
                        .ZPIVOT = pivot.z

                        .XP = ptn2.x
                        .YP = ptn2.y
                        .ZP = ptn2.z
                        .PTN = pointNumber

                        rngExport.Add(row)
                        pointNumber += 1
                    End With

                Next

                pattern = pattern + 1
                holeCount = holeCount + 1

            Next

            ringCount = ringCount + 1

        Next

        Dim filePath As String = UserPrompts.SaveFileDialogPrompt(Me, "Enter datamine file to save", String.Format("Text files (*.{0})|*.{0}", ProjectConstants.Mesh_DatamineFileExtension))

        If String.IsNullOrEmpty(filePath) Then Return

        ' The scale factor follows the same metric or feet rule as the writer without pivots.
        Dim pivotWriter As New DmRngMh(filePath, rngExport, If(ActiveProject.Metric, 1, Length.Convert(1, Length.Unit.Meter, Length.Unit.Foot)))

        pivotWriter.write()

        sourcePreviewControl.RichTextBox1.AppendText(" ")
        sourcePreviewControl.RichTextBox1.AppendText("done")

    End Sub
#End Region

#Region "Write collar"

    Private Sub writeDatamineCollarMetric(ByVal sender As Object, ByVal e As EventArgs)
        writeDatamineCollar(True)
    End Sub

    Private Sub writeDatamineCollarImperial(ByVal sender As Object, ByVal e As EventArgs)
        writeDatamineCollar(False)
    End Sub

    ''' <summary>
    ''' Writes one CSV row per charge of every hole in the active ring set, or one row with blank
    ''' charge fields for a hole without charges. True writes lengths in metres and diameters in
    ''' millimetres; False writes feet and inches. With no active ring set it returns without any
    ''' prompt or message.
    ''' </summary>
    Private Sub writeDatamineCollar(ByVal useCollarDip As Boolean)

        ' Fifteen comma-separated fields, each right-aligned to a fixed width, matching the
        ' fifteen header names below.
        Const collarRowFormat As String = "{0,15}" & "," & "{1,15}" & "," & "{2,11}" & "," & "{3,12}" & "," & "{4,12}" & "," & "{5,12}" & "," & "{6,12}" & "," & "{7,12}" & "," & "{8,12}" & "," & "{9,12}" & "," & "{10,15}" & "," & "{11,12}" & "," & "{12,12}" & "," & "{13,12}" & "," & "{14,12}"

        Dim ringset As RingSet

        If ActiveProject Is Nothing OrElse ActiveProject.ActiveScenario Is Nothing OrElse ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Exit Sub

        ringset = ActiveProject.ActiveScenario.ActiveRingSet

        ' Both converters take base metre values, so every coordinate, depth and diameter is
        ' converted before formatting.
        Dim lengthUnitConverter As New LengthConverter(Length.Unit.Meter, If(useCollarDip, Length.Unit.Meter, Length.Unit.Foot))
        Dim diameterConverter As New LengthConverter(Length.Unit.Meter, If(useCollarDip, Length.Unit.Millimeter, Length.Unit.Inch))

        Dim stry As New StringBuilder

        stry.AppendFormat("{0}", "Ring,Hole,Dip,Collar X,Collar Y,Collar Z,Toe X,Toe Y,Toe Z,Pivot Distance,Diameter,Units,Explosive,From,To").AppendLine()

        For Each rng As RingEntity In ringset.RingEntities

            For Each currentHole In rng.Ring.Holes

                Dim pivot As Point3 = RingEntityAccessors.FindPivot(rng, currentHole)
                Dim collar As Point3 = currentHole.Collar
                Dim toe As Point3 = currentHole.Toe

                ' Pivot distance is the straight-line length from collar to pivot. A collar at
                ' (0,0,0) and a pivot at (3,4,0) give 5 in metres, about 16.4 in feet.
                Dim pivotDistance = lengthUnitConverter.ConvertFromBase((pivot - collar).magnitude())
                Dim collarX = lengthUnitConverter.ConvertFromBase(collar.x)
                Dim collarY = lengthUnitConverter.ConvertFromBase(collar.y)
                Dim collarZ = lengthUnitConverter.ConvertFromBase(collar.z)
                Dim toeX = lengthUnitConverter.ConvertFromBase(toe.x)
                Dim toeY = lengthUnitConverter.ConvertFromBase(toe.y)
                Dim toeZ = lengthUnitConverter.ConvertFromBase(toe.z)

                ' A hole with charges repeats its collar, toe and diameter on each charge row,
                ' varying only the explosive name and the from/to depths.
                If currentHole.Charges.Count > 0 Then

                    For Each currentCharge In currentHole.Charges
                        Dim fromDepth = lengthUnitConverter.ConvertFromBase(currentCharge.From)
                        Dim toDepth = lengthUnitConverter.ConvertFromBase(currentCharge.To)

                        ' The Dip column uses the same quarter-turn shift as the ring exports;
                        ' diameter is twice the radius, in mm or in.
                        stry.AppendFormat(collarRowFormat, rng.Id, currentHole.Id, (rng.Dump + (Math.PI / 2)) * 180 / Math.PI, collarX, collarY, collarZ, toeX, toeY, toeZ, pivotDistance, diameterConverter.ConvertFromBase(currentHole.Radius * 2), If(useCollarDip, "mm", "in"), currentCharge.Explosive.Name, fromDepth, toDepth)
                        stry.AppendLine()
                    Next

                Else
                    ' The three empty strings fill the Explosive, From and To columns so the row
                    ' keeps all fifteen fields.
                    stry.AppendFormat(collarRowFormat, rng.Id, currentHole.Id, (rng.Dump + (Math.PI / 2)) * 180 / Math.PI, collarX, collarY, collarZ, toeX, toeY, toeZ, pivotDistance, diameterConverter.ConvertFromBase(currentHole.Radius * 2), If(useCollarDip, "mm", "in"), String.Empty, String.Empty, String.Empty)
                    stry.AppendLine()
                End If

            Next

        Next

        Dim filePath As String = UserPrompts.SaveFileDialogPrompt(Me, "Enter collar csv file to save", String.Format("CSV files (*.{0})|*.{0}", "csv"))

        If String.IsNullOrEmpty(filePath) Then Exit Sub

        ' FileMode.Create replaces any existing file, and StreamWriter with Encoding.UTF8 writes a
        ' byte-order mark before the text.
        Using outputStream As New FileStream(filePath, FileMode.Create, FileAccess.Write)
            Using writer As New StreamWriter(outputStream, Encoding.UTF8)

                writer.BaseStream.Seek(0, SeekOrigin.End)

                writer.Write(stry.ToString())
                writer.Flush()

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' The metric and imperial menu handlers differ only in the flag they pass to
    ''' writeDatamineHoles.
    ''' </summary>
    Private Sub writeDatamineHolesMetric(ByVal sender As Object, ByVal e As EventArgs)
        writeDatamineHoles(True)
    End Sub

    Private Sub writeDatamineHolesImperial(ByVal sender As Object, ByVal e As EventArgs)
        writeDatamineHoles(False)
    End Sub

#End Region

End Class
