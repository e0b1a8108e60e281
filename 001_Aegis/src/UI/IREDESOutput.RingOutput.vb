' Exports the form's selected rings as IREDES drill-plan XML files, with optional DXF lines
' marking each ring's navigation points. OutputRings picks one of two writers, and each walks
' SelectedRings. For each ring it sets the origin choice, drops surveyed holes, places the four
' NAV points and snaps them to void meshes, writes the NAV DXF, appends NAV holes, then saves the
' plan from DRPlanFactory as UTF-8 without a byte-order mark. The rings in SelectedRings are
' changed in place, and the names of skipped rings are reported in one message at the end. Other
' helpers sync the transformation radio buttons and build unit-converted copies of rings.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Aegis.Extensions
Imports DevComponents.DotNetBar.SuperGrid
Imports IREDES
Imports IREDES.Core
Imports UUBase.Common.files
Imports UUBase.Common.Math.Geometry

Namespace UI
Partial Public Class IREDESOutput
    Inherits Form
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Grid row bound to a stope, kept so the selected row can be mapped back to its Stope object.
    ''' </summary>
    Private Class RingGridRow
        Inherits GridRow
        Public Property Stope As Stope

        ''' <summary>A row of the drill grid: the stope, its drill's manufacturer and model.</summary>
        Public Sub New(stope As Stope)
            ' The null-conditional access lets a stope without a drill show empty manufacturer and
            ' model cells instead of throwing.
            MyBase.New(stope.Name, stope.Drill?.Manufacturer, stope.Drill?.Name)
            Me.Stope = stope
        End Sub
    End Class

    ''' <summary>
    ''' Sets the transformation on every ring in SelectedRings and does nothing when that list is
    ''' Nothing.
    ''' </summary>
    Private Sub ApplyTransformationToRings(newTransformation As Ring.Transformation)
        If SelectedRings IsNot Nothing Then
            For Each preview In SelectedRings
                preview.Ring.TransformationType = newTransformation
            Next
        End If
    End Sub

    Private Sub DisplayCreatedNotCreated(ringsNotCreated As List(Of String))
        ' An empty list shows no message at all.
        If ringsNotCreated.Count > 0 Then
            Dim ringNames As String = String.Empty
            For Each ringName In ringsNotCreated
                ' Names are joined with ", ", so ["R1", "R2", "R3"] becomes "R1, R2, R3" in the
                ' warning text.
                If ringName Is ringsNotCreated.First() Then
                    ringNames = ringName
                Else
                    ringNames = String.Format("{0}, {1}", ringNames, ringName)
                End If
            Next
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_following_rings_were_not_created, ringNames), My.Resources.UI_Strings.str_Files_Not_Created, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Removes surveyed holes from the ring's own hole list, so the removal lasts after export.
    ''' Returns True only when that leaves no holes, and then records the ring name. When
    ''' IncludeSurveyed is set it never skips a ring, even one with no holes.
    ''' </summary>
    Private Function TryCleanUpSurveyFlags(ByRef holes As List(Of Hole), ringName As String, ByRef ringsNotCreated As List(Of String)) As Boolean
        ' The caller passes the ring's own Holes list, so later code on that ring, NAV holes and
        ' plan building included, sees only unsurveyed holes.
        If Not IncludeSurveyed Then
            holes.RemoveAll(Function(h) h.Surveyed)
            If holes.Count = 0 Then
                ringsNotCreated.Add(ringName)
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub OutputRings(previewList As BindingList(Of FileNamePreview), ByVal bVersion3 As Boolean)
        ' A null or empty preview list returns before export file names are updated or any folder
        ' is created.
        If previewList Is Nothing OrElse previewList.Count = 0 Then Return

        UpdateExportFileNames()
        ' When the flag is False, control goes to OutputRingsVersion3, which passes True as the
        ' factory's seventh argument. When it is True, control goes to WriteTransformedRings,
        ' which passes False there and can also write a slots file.
        If (Not bVersion3) Then
            OutputRingsVersion3(previewList)
        Else
            WriteTransformedRings(previewList)
        End If

    End Sub

    Private Sub WriteTransformedRings(previewList As BindingList(Of FileNamePreview))
        ' The argument is used only for this emptiness check; the loop below walks SelectedRings.
        If previewList Is Nothing OrElse previewList.Count = 0 Then Return
        Dim outputFolder As String = OutputFolderTextBox.Text

        'Create folder if needed
        Directory.CreateDirectory(outputFolder)

        ' UTF8Encoding(False) writes UTF-8 with no byte-order mark at the start of the file.
        Dim fileEncoding As New UTF8Encoding(False)
        Dim ringsNotCreated As New List(Of String)

        For Each IREDESRingPreview In SelectedRings
            ' Determine if we need to use the Reference Line Intersection point as the rings Transformation Origin
            If (Me.UseReferenceLineIntersectionAsTransformationOrigin) Then
                IREDESRingPreview.Ring.UseReferenceLineIntersectionAsTransformationOrigin = True
            Else
                'Alternate Transformatin Origin is the Transformation Origin
                IREDESRingPreview.Ring.UseReferenceLineIntersectionAsTransformationOrigin = False
            End If
            Dim bIsRightHanded As IREDES_Base.CoordinateSystemConvention = IREDESRingPreview.Ring.GetHandedness()

            Dim xdoc As XDocument
            Dim xdoc_Slots As XDocument = Nothing
            Dim ringDrill As IREDES.Core.Drill = IREDESRingPreview.Stope.Drill
            ' A ring left with no holes is skipped entirely, so it gets neither a NAV DXF nor an
            ' XML file, and its name is only collected for the final warning.
            If (Not TryCleanUpSurveyFlags(IREDESRingPreview.Ring.Holes, IREDESRingPreview.Ring.Name, ringsNotCreated)) Then
                ' The NAV points are first reset from the ring's origin. GetNAVPoints then works
                ' from those positions, so this call must come first.
                UpdateNAVHolesBasedOnOption(IREDESRingPreview.Ring)
                Dim allMeshes As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                Dim tmpList As List(Of Point3) = GetNAVPoints(IREDESRingPreview.Ring, allMeshes)
                ' The NAV points are overwritten only when a full set of four comes back. A
                ' Nothing result, which happens when the project has no void meshes, keeps the
                ' reset positions.
                If tmpList IsNot Nothing AndAlso tmpList.Count = 4 Then
                    IREDESRingPreview.Ring.FrontNAVPoint = tmpList(0)
                    IREDESRingPreview.Ring.BackNAVPoint = tmpList(1)
                    IREDESRingPreview.Ring.LeftNAVPoint = tmpList(2)
                    IREDESRingPreview.Ring.RightNAVPoint = tmpList(3)
                End If
                ' The DXF is written before AddNAVPoints, from the same final points that the NAV
                ' holes will use.
                WriteNavLines(IREDESRingPreview.Ring, IREDESRingPreview.Name, outputFolder)
                AddNAVPoints(IREDESRingPreview.Ring)
                ' NAV holes were appended just above, so they go into the main plan alongside the
                ' drill holes.
                xdoc = IREDES.Core.DRPlanFactory.GetDRPLan(IREDES.Core.DRPlanFactory.DRPPLanVersion.One, IREDESRingPreview.Ring, TransformCoordinatesCheckBox.Checked, ringDrill, UseIsoCenter(), bIsRightHanded, False, HoleLabelsAtStop(), chkIncludeTunnelProfile.Checked, chkIncludeSiteOptionData.Checked, GetOptionDataFromDialog())
                If IREDESRingPreview.Ring.SlotHoles.Count > 0 Then
                    ' Slot holes go into a separate plan built from a Ring constructed from this
                    ' ring, with HoleLabelsAtStop forced to False.
                    Dim slotRing As New Ring(IREDESRingPreview.Ring)
                    slotRing.Holes.AddRange(IREDESRingPreview.Ring.SlotHoles)
                    xdoc_Slots = IREDES.Core.DRPlanFactory.GetDRPLan(IREDES.Core.DRPlanFactory.DRPPLanVersion.One, slotRing, TransformCoordinatesCheckBox.Checked, ringDrill, UseIsoCenter(), bIsRightHanded, False, False, chkIncludeTunnelProfile.Checked, chkIncludeSiteOptionData.Checked, GetOptionDataFromDialog())
                End If
                'Writefile
                Dim fileName As String = Path.Combine(outputFolder, IREDESRingPreview.Name)

                ' FileMode.Create replaces any existing file of the same name.
                Using fs As New FileStream(fileName, FileMode.Create)
                    Dim sr As New StreamWriter(fs, fileEncoding)
                    xdoc.Save(sr)
                End Using
                If xdoc_Slots IsNot Nothing Then
                    Dim slotsRingFileNameWout As String = Path.GetFileNameWithoutExtension(IREDESRingPreview.Name)
                    Dim slotsRingFileNameExtension As String = Path.GetExtension(IREDESRingPreview.Name)
                    ' The slots file sits beside the main file with "_Slots" before the extension;
                    ' for example "R12.xml" becomes "R12_Slots.xml".
                    fileName = Path.Combine(outputFolder, $"{slotsRingFileNameWout}_Slots{slotsRingFileNameExtension}")

                    Using fs As New FileStream(fileName, FileMode.Create)
                        Dim sr As New StreamWriter(fs, fileEncoding)
                        xdoc_Slots.Save(sr)
                    End Using
                End If
            End If
        Next

        ' Skipped rings are reported once, after every selected ring has been processed.
        DisplayCreatedNotCreated(ringsNotCreated)
    End Sub

    Private Sub OutputRingsVersion3(ringPreviews As BindingList(Of FileNamePreview))
        ' As in the other writer, the argument only gates the export, and SelectedRings supplies
        ' the rings.
        If ringPreviews IsNot Nothing AndAlso ringPreviews.Count <> 0 Then
            Dim outputFolder As String = OutputFolderTextBox.Text

            'Create folder if needed
            Directory.CreateDirectory(outputFolder)

            Dim fileEncoding As New UTF8Encoding(False)
            Dim ringsNotCreated As New List(Of String)

            For Each previewRing In SelectedRings
                ' Determine if we need to use the Reference Line Intersection point as the rings Transformation Origin
                If (Me.UseReferenceLineIntersectionAsTransformationOrigin) Then
                    previewRing.Ring.UseReferenceLineIntersectionAsTransformationOrigin = True
                Else
                    'Alternate Transformatin Origin is the Transformation Origin
                    previewRing.Ring.UseReferenceLineIntersectionAsTransformationOrigin = False
                End If
                Dim bIsRightHanded As IREDES_Base.CoordinateSystemConvention = previewRing.Ring.GetHandedness()

                Dim xdoc As XDocument

                Dim ringDrill As IREDES.Core.Drill = previewRing.Stope.Drill
                ' The same skip rule applies: a ring emptied by removing surveyed holes is only
                ' named in the final warning.
                If (Not TryCleanUpSurveyFlags(previewRing.Ring.Holes, previewRing.Ring.Name, ringsNotCreated)) Then
                    UpdateNAVHolesBasedOnOption(previewRing.Ring)
                    Dim allMeshes As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                    Dim tmpList As List(Of Point3) = GetNAVPoints(previewRing.Ring, allMeshes)
                    If tmpList IsNot Nothing AndAlso tmpList.Count = 4 Then
                        previewRing.Ring.FrontNAVPoint = tmpList(0)
                        previewRing.Ring.BackNAVPoint = tmpList(1)
                        previewRing.Ring.LeftNAVPoint = tmpList(2)
                        previewRing.Ring.RightNAVPoint = tmpList(3)
                    End If
                    WriteNavLines(previewRing.Ring, previewRing.Name, outputFolder)
                    AddNAVPoints(previewRing.Ring)
                    ' Unlike WriteTransformedRings, this call passes True as the seventh argument
                    ' and writes no slot-hole file.
                    xdoc = IREDES.Core.DRPlanFactory.GetDRPLan(IREDES.Core.DRPlanFactory.DRPPLanVersion.One, previewRing.Ring, TransformCoordinatesCheckBox.Checked, ringDrill, UseIsoCenter(), bIsRightHanded, True, HoleLabelsAtStop(), chkIncludeTunnelProfile.Checked, chkIncludeSiteOptionData.Checked, GetOptionDataFromDialog())
                    'Writefile
                    Dim fileName As String = Path.Combine(outputFolder, previewRing.Name)

                    Using fs As New FileStream(fileName, FileMode.Create)
                        Dim sr As New StreamWriter(fs, fileEncoding)
                        xdoc.Save(sr)
                    End Using
                End If
            Next

            DisplayCreatedNotCreated(ringsNotCreated)
        End If
    End Sub

    Private Sub WriteNavLines(navRing As Ring, ringFileName As String, outputFolder As String)
        ' Nothing is written unless NAV holes are enabled on the form.
        If navRing Is Nothing OrElse Not IncludeNAVHoles Then Return

        Dim navFileName As String = UUBase.Common.files.Paths.GenerateNewFileName(outputFolder, ringFileName, "_NAV.dxf")
        ' Both exported lines share this one tag dictionary, which carries the ring name under the
        ' exporter's POINT_NAME key.
        Dim lineTags As New Dictionary(Of String, String) From {{ExportLinesBaseClass.POINT_NAME, navRing.Name}}

        ' The front-to-back line is blue and the left-to-right line is green, so the two
        ' directions can be told apart in CAD.
        Dim frontCadLine As New UU_CAD.CADLinearPath(New List(Of Point3)({navRing.FrontNAVPoint, navRing.BackNAVPoint}), Color.Blue) With {.Tag = lineTags}
        Dim leftRightCadLine As New UU_CAD.CADLinearPath(New List(Of Point3)({navRing.LeftNAVPoint, navRing.RightNAVPoint}), Color.Green) With {.Tag = lineTags}

        Dim lines As New List(Of UU_CAD.CADLinearPath) From {frontCadLine, leftRightCadLine}
        Dim navFilePath As String = Path.Combine(outputFolder, navFileName)
        Dim exporter As ExportLinesBaseClass = ExportLinesBaseClass.GetExporter(lines, navFilePath)
        ' When the factory returns no exporter for this path, no DXF is written and no error is
        ' raised.
        If exporter Is Nothing Then Return

        exporter.Export(_global.ActiveProject.Metric)
    End Sub

    Private Sub UpdateNAVHolesBasedOnOption(navRing As Ring)
        If navRing Is Nothing Then Return

        ' The NAV points stand about the ring's origin (its reference-line intersection); option 1
        ' moves them to the ring's alternate transformation origin when it has one.
        navRing.UpdateNAVPoints(navRing.Origin)
        ' Any NAVHoleOrigin other than 1, or a ring with no alternate origin, keeps the
        ' origin-based NAV points.
        Select Case NAVHoleOrigin
            Case 1
                If navRing.AlternateTransformationOrigin IsNot Nothing Then
                    navRing.UpdateNAVPoints(navRing.AlternateTransformationOrigin)
                End If
        End Select
    End Sub

    Private Function GetNAVPoints(r As Ring, allmeshes As IEnumerable(Of AegisMesh)) As List(Of Point3)
        ' Returning Nothing here makes callers keep the ring's current NAV points unchanged.
        If r Is Nothing OrElse allmeshes Is Nothing OrElse allmeshes.Count = 0 Then Return Nothing
        Dim outputList As New List(Of Point3)
        ' The plane normal for the front and back searches uses only the ring-plane normal's
        ' azimuth, with 0.0 as the second argument, and is then normalised.
        Dim normal As Vector3 = Vector3.CreateNormalVector(r.RingPlane.normal.azimuth, 0.0).norm

        ' The front and back points are searched along a vertical line through each point, cut by
        ' a plane through that point.
        Dim navLine As New UUBase.Common.Math.Geometry.Line(r.FrontNAVPoint, Vector3.Up)
        Dim plane As New Plane3(r.FrontNAVPoint, normal)
        outputList.Add(GetNawPointFromVoids(r.FrontNAVPoint, navLine, plane, allmeshes))

        navLine = New UUBase.Common.Math.Geometry.Line(r.BackNAVPoint, Vector3.Up)
        plane = New Plane3(r.BackNAVPoint, normal)
        outputList.Add(GetNawPointFromVoids(r.BackNAVPoint, navLine, plane, allmeshes))

        ' The left and right points search within the ring plane itself, along the ring's X axis:
        ' minus X for left, plus X for right.
        plane = r.RingPlane
        navLine = New UUBase.Common.Math.Geometry.Line(r.LeftNAVPoint, -1.0 * r.OrthoNormalBasisVectors.XAxis)
        outputList.Add(GetNawPointFromVoids(r.LeftNAVPoint, navLine, plane, allmeshes))

        navLine = New UUBase.Common.Math.Geometry.Line(r.RightNAVPoint, r.OrthoNormalBasisVectors.XAxis)
        outputList.Add(GetNawPointFromVoids(r.RightNAVPoint, navLine, plane, allmeshes))

        ' The list is always front, back, left, right, and callers read it by index in that order.
        Return outputList
    End Function

    Private Function GetNawPointFromVoids(defaultPoint As Point3, navLine As UUBase.Common.Math.Geometry.Line, plane As Plane3, allmeshes As IEnumerable(Of AegisMesh)) As Point3
        ' When no void is hit, the caller's default point is returned unchanged, so each of the
        ' four points falls back on its own.
        Dim newPoint As Point3 = GetIntersectionWithVoid(navLine, plane, allmeshes)
        If newPoint IsNot Nothing Then
            Return newPoint
        End If
        Return defaultPoint
    End Function

    Private Function GetIntersectionWithVoid(ByVal navLine As UUBase.Common.Math.Geometry.Line, ByVal plane As Plane3, allmeshes As IEnumerable(Of AegisMesh)) As Point3
        If navLine Is Nothing Then Return Nothing
        If plane Is Nothing Then Return Nothing
        If allmeshes Is Nothing OrElse allmeshes.Count = 0 Then Return Nothing
        ' SortedSet keeps the intersection parameters ascending, so index 0 below is the smallest
        ' parameter along the line.
        Dim pointList As SortedSet(Of Double) = Tools.SharedToolFunctions.GetMeshIntersections(allmeshes, navLine, plane, False)
        If pointList IsNot Nothing AndAlso pointList.Count > 0 Then
            ' The chosen parameter is turned back into a 3D point on the navigation line.
            Return navLine.getPointAt(pointList(0))
        End If
        Return Nothing
    End Function

    Private Sub AddNAVPoints(navRing As Ring)
        If navRing Is Nothing OrElse Not IncludeNAVHoles Then Return
        ' Each NAV hole has ID 0, its collar and toe at the same point, the NAV diameter, Surveyed
        ' False and no pivot, giving a zero-length marker hole.
        navRing.Holes.Add(New Hole(0, FrontNAVPointLabel, navRing.FrontNAVPoint, navRing.FrontNAVPoint, NAVHoleDiameter, False, Nothing))
        navRing.Holes.Add(New Hole(0, BackNAVPointLabel, navRing.BackNAVPoint, navRing.BackNAVPoint, NAVHoleDiameter, False, Nothing))
        navRing.Holes.Add(New Hole(0, LeftNAVPointLabel, navRing.LeftNAVPoint, navRing.LeftNAVPoint, NAVHoleDiameter, False, Nothing))
        navRing.Holes.Add(New Hole(0, RightNAVPointLabel, navRing.RightNAVPoint, navRing.RightNAVPoint, NAVHoleDiameter, False, Nothing))
    End Sub

    Private Sub SelectTransformation2(orth As Ring.Transformation)

        ' Maps a transformation to its radio button; ZminusX checks ZminusXLRadioButton, and any
        ' value not listed falls back to XZR.
        Select Case orth

            Case Ring.Transformation.XYR
                XYRRadioButton.Checked = True

            Case Ring.Transformation.XZR
                XZRRadioButton.Checked = True

            Case Ring.Transformation.ZXR
                ZXRRadioButton.Checked = True

            Case Ring.Transformation.ZYR
                ZYRRadioButton.Checked = True

            Case Ring.Transformation.YXR
                YXRRadioButton.Checked = True

            Case Ring.Transformation.YZR
                YZRRadioButton.Checked = True

            Case Ring.Transformation.XYL
                XYLRadioButton.Checked = True

            Case Ring.Transformation.XZL
                XZLRadioButton.Checked = True

            Case Ring.Transformation.YXL
                YXLRadioButton.Checked = True

            Case Ring.Transformation.YZL
                YZLRadioButton.Checked = True

            Case Ring.Transformation.ZXL
                ZXLRadioButton.Checked = True

            Case Ring.Transformation.ZYL
                ZYLRadioButton.Checked = True

            Case Ring.Transformation.ZminusX
                ZminusXLRadioButton.Checked = True

            Case Else
                XZRRadioButton.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Builds a converted copy of each ring in SelectedRings; the argument is only checked for being
    ''' empty. Coordinates go through the feet-to-inch converter and diameters through the
    ''' metre-to-millimetre converter. Only the name, normal, origin, alternate origin, holes and
    ''' tunnel outlines are set on the copy.
    ''' </summary>
    Private Function GetVersion3Points(points As BindingList(Of FileNamePreview)) As BindingList(Of FileNamePreview)
        If points Is Nothing OrElse points.Count = 0 Then Return Nothing
        Dim vals As New BindingList(Of FileNamePreview)
        Dim metricConverter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Metre, UUBase.Common.Math.Units.Length.Unit.Millimeter)
        Dim englishConverter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Feet, UUBase.Common.Math.Units.Length.Unit.Inch)
        ' The loop reads SelectedRings; the points argument is only checked for being empty.
        For Each aegisRing In SelectedRings
            Dim baseRing As IREDES.Core.Ring = aegisRing.Ring
            Dim newOrigin As Point3 = ConvertVersion3Points(baseRing.Origin, englishConverter)
            ' The copy keeps the source ring-plane normal unconverted and gets a converted origin.
            Dim newRing As New Ring(baseRing.Name, baseRing.RingPlane.normal, newOrigin)
            If baseRing.AlternateTransformationOrigin IsNot Nothing Then
                newRing.AlternateTransformationOrigin = ConvertVersion3Points(baseRing.AlternateTransformationOrigin, englishConverter)
            End If
            For Each baseHole In baseRing.Holes
                Dim newToe = ConvertVersion3Points(baseHole.Toe, englishConverter)
                Dim newCollar = ConvertVersion3Points(baseHole.Collar, englishConverter)
                Dim newDiamater = metricConverter.ConvertFromBase(baseHole.Diameter)
                ' A hole without a pivot keeps Nothing rather than a converted point.
                Dim newPivot As Point3 = Nothing
                If baseHole.Pivot IsNot Nothing Then
                    newPivot = ConvertVersion3Points(baseHole.Pivot, englishConverter)
                End If
                ' Each hole keeps its ID, name and surveyed flag, so surveyed filtering still
                ' works on the converted copy.
                Dim newHole As New Hole(baseHole.HoleID, baseHole.Name, newCollar, newToe, newDiamater, baseHole.Surveyed, newPivot)
                newRing.Holes.Add(newHole)
            Next
            For Each tunnelLine In baseRing.TunnelOutLines
                Dim newStartPoint = ConvertVersion3Points(tunnelLine.StartPoint, englishConverter)
                Dim newEndPoint = ConvertVersion3Points(tunnelLine.EndPoint, englishConverter)

                ' LineID and NextLineID are copied as is, so the chain linking tunnel outline
                ' segments stays intact.
                Dim newTunnelLine As New IREDES.Core.Line(tunnelLine.LineID, newStartPoint, newEndPoint, tunnelLine.NextLineID)

                newRing.TunnelOutLines.Add(newTunnelLine)
            Next
            ' The same Stope object and the source preview's prefix and suffix are reused, so only
            ' the ring differs from the original preview.
            Dim newPrev As New FileNamePreview(aegisRing.Stope, newRing) With {
                    .Prefix = aegisRing.Prefix,
                    .Suffix = aegisRing.Suffix
                }
            vals.Add(newPrev)
        Next
        Return vals
    End Function

    Private Function ConvertVersion3Points(ByVal pt As Point3, converter As UUBase.Common.Math.Units.UnitConverter) As Point3
        ' A Nothing point gives Nothing. A Nothing converter returns the same instance unchanged.
        ' Otherwise each axis is converted through ConvertFromBase into a new Point3, which leaves
        ' the source ring's points untouched.
        If pt IsNot Nothing Then
            If converter IsNot Nothing Then
                Dim x As Double = converter.ConvertFromBase(pt.x)
                Dim y As Double = converter.ConvertFromBase(pt.y)
                Dim z As Double = converter.ConvertFromBase(pt.z)
                Dim p As New Point3(x, y, z)
                Return p
            Else
                Return pt
            End If
        End If
        Return Nothing
    End Function

End Class
End Namespace
