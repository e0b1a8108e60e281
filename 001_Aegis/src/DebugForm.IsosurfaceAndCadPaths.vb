' Holds debug tools for isosurfaces, CAD paths, the light table and ring exports: it turns DXF
' meshes into triangle meshes, asks for a Datamine file while remembering its folder, lists the
' project's CAD paths, and writes a short horizontal line through each ring of the active ring set
' to Datamine, Surpac or DXF files. The handlers share the _global state (StringMap, Theme,
' ActiveProject) and report in OutputTextbox. Each handler clears that box before writing to it.
' The ring handlers check the chain from project to active ring set for Nothing before they use
' it.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UU_CAD
Imports UU_IO.Datamine.Writers
Imports UU_IO.DXF.Geometry
Imports UU_IO.Surpac.Writers

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Viewport whose image the screenshot handler copies to the clipboard and then saves.
    ''' </summary>
    Private cadControl As UU_CAD.CADViewportControl

    ''' <summary>
    ''' Returns Nothing for a Nothing input; otherwise builds a triangle-only mesh from a DXF mesh
    ''' whose faces may have any number of corners.
    ''' </summary>
    Private Function IowaIsosurface2Obj(ByVal mesh As UU_IO.DXF.Geometry.Mesh) As UUBase.Common.Math.Geometry.Mesh
        If mesh Is Nothing Then
            Return Nothing
        End If

        ' Points are copied in their original order, so the face indices still point to the same
        ' vertices in the new mesh.
        Dim points = New List(Of UUBase.Common.Math.Geometry.Point3)()
        For Each point In mesh.Points
            points.Add(point.ToPoint3())
        Next
        Dim triangleIndexList = New List(Of UUBase.Common.Math.Geometry.TrianglePointIndexSet)()
        For Each face In mesh.Faces
            ' Faces with fewer than three indices have no area and are dropped without notice.
            If face.FaceIndexList.Count < 3 Then
                Continue For
            End If

            If face.FaceIndexList.Count = 3 Then
                triangleIndexList.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(face.FaceIndexList(0), face.FaceIndexList(1), face.FaceIndexList(2)))
            ElseIf face.FaceIndexList.Count = 4 Then
                ' A quad becomes two triangles that share the 0–2 diagonal. This gives the same
                ' result as the fan below, written out directly.
                triangleIndexList.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(face.FaceIndexList(0), face.FaceIndexList(1), face.FaceIndexList(2)))
                triangleIndexList.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(face.FaceIndexList(0), face.FaceIndexList(2), face.FaceIndexList(3)))
            Else
                ' Any larger face is fanned from its first corner into Count-2 triangles. For
                ' example, a pentagon [a,b,c,d,e] gives (a,b,c), (a,c,d) and (a,d,e). The result
                ' is only correct for convex faces.
                Dim firstElement = face.FaceIndexList(0)
                Dim previous = face.FaceIndexList(1)
                For index = 2 To face.FaceIndexList.Count - 1
                    triangleIndexList.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(firstElement, previous, face.FaceIndexList(index)))
                    previous = face.FaceIndexList(index)
                Next
            End If
        Next
        Return New UUBase.Common.Math.Geometry.Mesh(points, triangleIndexList)
    End Function


    Private Function GetDataminePath() As String
        Dim path As String = String.Empty
        ' Starts in the user's Documents folder. A remembered Datamine folder replaces it only if
        ' that folder still exists on disk.
        Dim folder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToString()

        If _global.StringMap.ContainsKey(ProjectConstants.MappingKeyDataminePath) AndAlso
                IO.Directory.Exists(_global.StringMap(ProjectConstants.MappingKeyDataminePath)) Then
            folder = _global.StringMap(ProjectConstants.MappingKeyDataminePath)
        End If
        path = Global.Aegis.Common.UserPrompts.OpenFileDialogPrompt(Me, Global.Aegis.My.Resources.Strings.Debug_CaptionDataminePath, Global.Aegis.My.Resources.Strings.Debug_FilterDatamine, folder)
        If Not String.IsNullOrEmpty(path) Then
            ' Saves the chosen file's directory so the next prompt opens there. A cancelled dialog
            ' leaves the stored folder as it was and returns an empty string.
            _global.StringMap(ProjectConstants.MappingKeyDataminePath) = IO.Path.GetDirectoryName(path)
            Return path
        End If
        Return String.Empty
    End Function


    Private Sub ReadCadPathsButtonClick(sender As Object, e As EventArgs)
        OutputTextbox.Clear()
        ' Skips paths that are Nothing, have no point list or have zero points, so the count shows
        ' only paths with geometry. The query is lazy and runs again for each Count and for the
        ' loop.
        Dim adCadPaths = _global.ActiveProject.CADPaths.Where(Function(currentPath) currentPath IsNot Nothing AndAlso currentPath.Points IsNot Nothing AndAlso currentPath.Points.Count <> 0)

        If adCadPaths IsNot Nothing AndAlso adCadPaths.Count > 0 Then
            Dim stb As New StringBuilder
            stb.AppendFormat(Global.Aegis.My.Resources.Strings.Format_NumberOfCadPaths, adCadPaths.Count).AppendLine().AppendLine()

            For Each path As AegisPath In adCadPaths
                ' The cast to PiecewiseLinearPath3 gives access to PointCount. Each listed path
                ' must be of that type, or the cast throws.
                stb.AppendFormat(Global.Aegis.My.Resources.Strings.Format_CadPathData, path.Id, DirectCast(path, PiecewiseLinearPath3).PointCount).AppendLine()
            Next
            OutputTextbox.Text = stb.ToString()
        Else
            OutputTextbox.Text = Global.Aegis.My.Resources.Strings.Label_NoCadPaths
        End If
    End Sub

    Private Sub CADScreenshotButton_Click(sender As Object, e As EventArgs) Handles CADScreenshotButton.Click
        ' The same raster goes first to the clipboard and then to a saved file.
        cadControl.RasterToClipboard()
        cadControl.SaveRaster()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Using lighttableOptionsForm = New LightTableOptions2(_global)
            lighttableOptionsForm.ShowDialog()
            ' The dialog's result is not checked, so the current light-table settings are printed
            ' after both OK and cancel.
            If _global.Theme.LightTableProperties IsNot Nothing Then
                OutputTextbox.Clear()

                Dim stb = New StringBuilder()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsAhead, _global.Theme.LightTableProperties.LightTableRingsAhead).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsAheadThickness, _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Thickness).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsAheadColor, _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Color.Name, _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Color.ToString()).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsAheadDashStyle, _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.DashStyle.ToString()).AppendLine()

                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsBehind, _global.Theme.LightTableProperties.LightTableRingsBehind).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsBehindThickness, _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Thickness).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsBehindColor, _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Color.Name, _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Color.ToString()).AppendLine()
                stb.AppendFormat(Global.Aegis.My.Resources.Debug_LightTableRingsBehindDashStyle, _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.DashStyle.ToString()).AppendLine()

                OutputTextbox.Text = stb.ToString()
            End If
        End Using
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' The button caption is the only record of the current toggle state; ShowLightTableHoles
        ' itself is never read here.
        If String.Compare(Button12.Text, "") <> 0 Then
            _global.Theme.LightTableProperties.ShowLightTableHoles = False
            Button12.Text = ""
        Else
            _global.Theme.LightTableProperties.ShowLightTableHoles = True
            Button12.Text = ""
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            Return
        End If

        Dim ringLines As New List(Of PiecewiseLinearPath3)
        For Each currentRing As RingEntity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
            ' The cross product of Up and the ring plane's normal is horizontal and lies in the
            ' ring plane. The line runs 10 times that vector to each side of the reference point,
            ' so its length is 20 times the vector's length. A ring with a vertical normal gives a
            ' zero vector and a line that collapses to one point.
            Dim direction = Vector3.Up.crossProduct(currentRing.Ring.plane.normal)
            Dim startPoint = currentRing.ReferencePoint + 10.0 * direction
            Dim endPoint = currentRing.ReferencePoint - 10.0 * direction
            Dim ringLine = New PiecewiseLinearPath3(New Point3() {startPoint, endPoint})
            ringLines.Add(ringLine)
        Next

        Dim ringSetName = String.Format("", _global.ActiveProject.ActiveScenario.ActiveRingSet.ID)
        Dim metric = _global.ActiveProject.Metric
        Dim defaultFileName = UUBase.Common.files.Paths.MakeSafeFilename(String.Format("", ringSetName, If(metric, "", "")), "_"c)
        Dim fileName = Global.Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, String.Format("", ringSetName), String.Format("", ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension), defaultFileName)
        If String.IsNullOrEmpty(fileName) Then
            Return
        End If

        If fileName.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            ' The scale is 1.0 for metric projects. Otherwise it is the number of feet in one
            ' metre, so coordinates are written in feet.
            Dim datamineWriter As DatamineWriter = New DatamineStringWriter(fileName, ringLines, If(metric, 1.0, Length.Convert(1.0, Length.Unit.Meter, Length.Unit.Foot)))
            datamineWriter.write()
        ElseIf fileName.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Dim stringContainers As New List(Of StringFileWriter.StringContainer)
            ' The ring lines are built again here, with the same geometry, because each Surpac
            ' string container also needs the ring's Id as an attribute.
            For Each currentRing As RingEntity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
                Dim direction = Vector3.Up.crossProduct(currentRing.Ring.plane.normal)
                Dim startPoint = currentRing.ReferencePoint + 10.0 * direction
                Dim endPoint = currentRing.ReferencePoint - 10.0 * direction
                Dim ringLine = New PiecewiseLinearPath3(New Point3() {startPoint, endPoint})
                Dim container = New StringFileWriter.StringContainer(ringLine, New Dictionary(Of String, String) From {{"", currentRing.Id}})
                stringContainers.Add(container)
            Next
            Dim surpacWriter = New StringFileWriter(fileName, stringContainers, If(metric, 1.0, Length.Convert(1.0, Length.Unit.Meter, Length.Unit.Foot)))
            surpacWriter.write()
        ElseIf fileName.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Dim polylines As New List(Of UU_IO.DXF.Geometry.Polyline)
            ' Pairs ringLines(index) with RingEntities(index) by position. This relies on the
            ' first loop having built the lines in the same order as the ring entities.
            For index = 0 To ringLines.Count - 1
                Dim currentRing = _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(index)
                Dim ringLine = ringLines(index)
                Dim linePoints As New List(Of UU_IO.DXF.Geometry.Point3D)
                For Each linePoint In ringLine.points
                    ' Only the coordinates are copied into DXF points. Each polyline is named
                    ' after its ring's Id and written as open (the False argument).
                    linePoints.Add(New UU_IO.DXF.Geometry.Point3D(linePoint.x, linePoint.y, linePoint.z, ""))
                Next
                Dim ringPolyline = New UU_IO.DXF.Geometry.Polyline(currentRing.Id, linePoints, False)
                polylines.Add(ringPolyline)
            Next
            ' No converter for metric projects. Otherwise a metre-to-foot converter is handed to
            ' the DXF document.
            Dim converter As LengthConverter = If(metric, Nothing, New LengthConverter(Length.Unit.Meter, Length.Unit.Foot))
            Dim document = New UU_IO.DXF.DXFDocument(converter)
            document.Write(fileName, polylines)
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' Opens the isosurface ring view only when a ring is selected in the active ring set.
        ' Otherwise the click does nothing.
        If _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso
                _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing IsNot Nothing Then
            Using ringForm As New IsosurfaceRingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing)
                ringForm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        If _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            Return
        End If
        ' Unlike Button14, this passes the whole active ring set instead of one selected ring.
        Using form = New IsosurfaceRingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet)
            form.ShowDialog()
        End Using
    End Sub

End Class
