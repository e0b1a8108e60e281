' Imports DXF geometry and ring designs into the active project from the file chosen in the path
' flyout. When the flyout pops up, each mesh, line and polyline in the file becomes a CAD mesh or
' CAD path, with a layer name kept unique by a running counter. When the dialog is accepted,
' polylines are grouped into Datamine rings by consecutive layer. Each ring's plane and origin are
' fixed against the project's first CAD path, a drill is chosen if none is set, and each ring
' becomes a Ring and then a RingEntity inside a new imported RingSet. The accept handler stops
' unless the project already holds at least one CAD path.
Imports System.IO
Imports Aegis.AegisPath
Imports UU_CAD
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UU_IO.DXF.Entities
Imports UU_IO.Datamine
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.RingGeneration
Imports Aegis.Communication
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Colors
Imports UUBase.Data.Core
Imports UUBase.Extensions
Imports UUBase.Common.Math
Imports Aegis.LansarenOnlineService

Partial Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    Private Sub mSelectPath1Flyout_Popup(sender As Object, e As EventArgs)
        Dim xPath As String = mSelectPath1FlyoutSelectedPath()
        If Not String.IsNullOrEmpty(xPath) AndAlso File.Exists(xPath) Then
            Dim xDXFDocument As New DXFDocument()

            xDXFDocument.Read(xPath)

            ' Counts repeats of each layer name across all sections and all three geometry kinds.
            ' The first item on layer "A" keeps "A" and stores 0; later ones raise the count to 1,
            ' 2, … and get a name formatted from "A" and that count through ParameterizedString_2.
            Dim xLayerCounter As New Dictionary(Of String, Integer)


            For Each sectionItem In xDXFDocument.Sections
                If sectionItem.Value.Meshes IsNot Nothing AndAlso sectionItem.Value.Meshes.Count > 0 Then
                    For Each xMesh As UU_IO.DXF.Geometry.Mesh In sectionItem.Value.Meshes
                        Dim xLayer As String = xMesh.Layer
                        If xLayerCounter.ContainsKey(xLayer) Then
                            xLayerCounter(xLayer) += 1
                            xLayer = String.Format(My.Resources.ParameterizedString_2, xLayer, xLayerCounter(xLayer))
                        Else
                            xLayerCounter(xLayer) = 0

                        End If

                        Dim xUuMesh = CreateMesh(xMesh)
                        ' Each mesh takes the next color from the color wheel and records the
                        ' source file path.
                        Dim xMeshCAD = New AegisMesh(xUuMesh, ColorWheel.GetNextColor(), xLayer, xPath, AegisMesh.MeshType.Unspecified)

                        _global.ActiveProject.CADMeshes.Add(xMeshCAD)

                    Next
                End If

                If sectionItem.Value.Lines IsNot Nothing AndAlso sectionItem.Value.Lines.Count > 0 Then
                    For Each xLine As UU_IO.DXF.Geometry.Line In sectionItem.Value.Lines
                        Dim xLayer As String = xLine.Layer


                        If xLayerCounter.ContainsKey(xLayer) Then
                            xLayerCounter(xLayer) += 1
                            xLayer = String.Format(My.Resources.ParameterizedString_2, xLayer, xLayerCounter(xLayer))
                        Else
                            xLayerCounter(xLayer) = 0
                        End If


                        Dim xPoint3List1 As New List(Of Point3)
                        ' A DXF line becomes a two-point path from its start point to its end
                        ' point.
                        xPoint3List1.Add(xLine.StartPoint.ToPoint3())
                        xPoint3List1.Add(xLine.EndPoint.ToPoint3())

                        Dim xAegisPath = New AegisPath(xPoint3List1, ColorWheel.GetNextColor(), xLayer, xPath)
                        _global.ActiveProject.CADPaths.Add(xAegisPath)
                    Next
                End If

                If sectionItem.Value.Polylines IsNot Nothing AndAlso sectionItem.Value.Polylines.Count > 0 Then
                    For Each xPolyline As UU_IO.DXF.Geometry.Polyline In sectionItem.Value.Polylines
                        Dim xLayer As String = xPolyline.Layer


                        If xLayerCounter.ContainsKey(xLayer) Then
                            xLayerCounter(xLayer) += 1
                            xLayer = String.Format(My.Resources.ParameterizedString_2, xLayer, xLayerCounter(xLayer))
                        Else
                            xLayerCounter(xLayer) = 0
                        End If

                        Dim xPoints = New List(Of Point3)

                        For Each xPoint In xPolyline.Vertices
                            xPoints.Add(xPoint.ToPoint3)
                        Next

                        ' A closed polyline repeats its first vertex at the end so the path
                        ' returns to its start; a closed square of 4 vertices becomes a 5-point
                        ' path.
                        If xPolyline.IsClosed Then
                            xPoints.Add(xPoints(0))
                        End If

                        Dim xAegisPath = New AegisPath(xPoints, ColorWheel.GetNextColor(), xLayer, xPath)
                        _global.ActiveProject.CADPaths.Add(xAegisPath)

                    Next

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Wraps a Ring in a visible RingEntity that gets a clone of the project's drilling parameters,
    ''' shows downholes and has manual hole updates locked; returns Nothing for a Nothing ring.
    ''' </summary>
    Private Function mCreateRingEntityFromRing(xRing As Ring) As RingEntity


        If xRing Is Nothing Then Return Nothing

        Dim xRingEntity As New RingEntity(xRing)
        xRingEntity.DrillingParameters = _global.ActiveProject.DrillingParameters.Clone()
        xRingEntity.Visible = True
        xRingEntity.Downholes = True
        xRingEntity.ManuallyUpdateHoleLocked(True)

        xRingEntity.notifyGeometryChange()

        Return xRingEntity
    End Function

    ''' <summary>
    ''' Builds the ring's plane normal from the Datamine azimuth and dip in degrees. The azimuth is
    ''' turned by 90° and wrapped into [0, 2π), the dip is replaced by its complement from 90°, and
    ''' the vector is negated. For azimuth 300° and dip 80°, the angles passed are 30° and 10°, in
    ''' radians.
    ''' </summary>
    Private Function mReverseDip(xDatamineRing As DatamineRing) As Vector3
        Dim xNormal = Vector3.CreateNormalVector((xDatamineRing.Azimuth * Math.PI / 180.0 + Math.PI / 2) Mod (2 * Math.PI), Math.PI / 2 - xDatamineRing.Dip * Math.PI / 180.0)

        Return -1.0 * xNormal
    End Function

    ''' <summary>
    ''' Converts a Datamine ring into a Ring on the plane through its origin with the reversed-dip
    ''' normal, using the ring name as Id and adding one Hole per Datamine hole in key order.
    ''' </summary>
    Private Function mCreateRingFromDatamineRing(xDatamineRing As DatamineRing) As Ring
        If xDatamineRing Is Nothing Then Return Nothing
        Dim xRingPlane = New Plane3(xDatamineRing.Origin, mReverseDip(xDatamineRing))

        Dim xReturnRing As New Ring
        xReturnRing.plane = xRingPlane
        xReturnRing.Id = xDatamineRing.Name

        For Each xHole As KeyValuePair(Of Integer, DatamineHole) In xDatamineRing.Holes
            Dim xPoints As New List(Of Point3)

            ' Sorts the Datamine hole's own point list in place by ascending LineProgress, so the
            ' hole polyline runs in that order and the source list stays reordered.
            xHole.Value.Points.Sort(Function(xp1, xp2) xp1.LineProgress.CompareTo(xp2.LineProgress))

            For Each xHolePoint In xHole.Value.Points
                xPoints.Add(New Point3(xHolePoint.x, xHolePoint.y, xHolePoint.z))

            Next

            ' Each hole is built from the sorted points as a polyline with the Datamine radius;
            ' the remaining factory options are passed as False or an empty string.
            Dim xNewHole As Hole = UUBase.Common.Core.HoleFactory.NewHoleFromPolyline(xHole.Value.Name, xPoints, xHole.Value.Radius, False, String.Empty, False)
            xNewHole.Comments = xHole.Value.Comments
            xNewHole.Breakthrough = xHole.Value.BreakThrough
            xReturnRing.Holes.Add(xNewHole)

            ' Pivots are collected once per distinct value, as judged by the list's Contains, so
            ' holes that share a pivot add it only once.
            If xHole.Value.Pivot IsNot Nothing Then
                If Not xReturnRing.PivotPoints.Contains(xHole.Value.Pivot) Then
                    xReturnRing.PivotPoints.Add(xHole.Value.Pivot)
                End If
            End If

        Next

        Return xReturnRing
    End Function

    ''' <summary>
    ''' Chooses the project drill from the first Datamine ring, and only when the project has no
    ''' drill yet; it does not build a ring set. The order of preference is a drill whose name
    ''' matches DrillRingName, then a drill whose dump convention reproduces the ring's Dump, then
    ''' the provider's first drill.
    ''' </summary>
    Private Sub mCreateRingSetFromRings(xDatamineRings As IEnumerable(Of DatamineRing))

        If _global.ActiveProject.Drill Is Nothing Then
            ' With no first ring or an empty drill name, the provider's first drill is used
            ' directly.
            If xDatamineRings(0) Is Nothing OrElse String.IsNullOrEmpty(xDatamineRings(0).DrillRingName) Then
                _global.ActiveProject.Drill = _global.DrillProvider.GetItem(_global.DrillProvider.ItemIDs()(0))
            Else
                Dim xDrillId = xDatamineRings(0).DrillRingName

                ' The name match ignores case and the first matching drill wins. Rings built by
                ' the accept handler carry "0.0" as the name of their first ring.
                For Each xDisplayProviderIdentification In _global.DrillProvider.ItemIDs
                    Dim xDrill As DrillRig = _global.DrillProvider.GetItem(xDisplayProviderIdentification)

                    If String.Equals(xDrill.Name, xDrillId, StringComparison.InvariantCultureIgnoreCase) Then
                        _global.ActiveProject.Drill = xDrill
                        Exit Sub
                    End If
                Next

                For Each xDisplayProviderIdentification In _global.DrillProvider.ItemIDs
                    ' The ring dip less 90° is converted by each drill's dump convention and
                    ' compared with the ring's Dump within 0.1; a dip of 80° is tested as -10°, in
                    ' radians.
                    If _global.DrillProvider.GetItem(xDisplayProviderIdentification).DumpAngularConvention.ConvertRotationRadianToRotationFormat((xDatamineRings(0).Dip - 90).ToRadian(), True, Nothing, False).ExtractDouble().EffectivelyEquals(xDatamineRings(0).Dump.ExtractDouble(), 0.1) Then
                        _global.ActiveProject.Drill = _global.DrillProvider.GetItem(xDisplayProviderIdentification)
                        Exit Sub
                    End If
                Next


                ' Falls back to the provider's first drill when neither the name nor the dump
                ' matches.
                _global.ActiveProject.Drill = _global.DrillProvider.GetItem(_global.DrillProvider.ItemIDs()(0))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Ring azimuth in degrees is the plane normal's azimuth minus π/2; a normal azimuth of π gives
    ''' 90°.
    ''' </summary>
    Private Function mGetAzimuthFromPlane3(xPlane As Plane3) As Double
        Return (xPlane.normal.azimuth() - Math.PI / 2).ToDegree()
    End Function
    ''' <summary>
    ''' Ring dip in degrees is the plane normal's dump plus π/2; a dump of -π/2 gives 0°.
    ''' </summary>
    Private Function mGetDipFromPlane3(xPlane As Plane3) As Double
        Return (xPlane.normal.dump() + Math.PI / 2).ToDegree()
    End Function

    ''' <summary>
    ''' Returns the point extendValue behind the collar on the hole's axis, found as the collar
    ''' minus extendValue times the unit collar-to-toe vector. Collar (0,0,0), toe (0,0,10) and
    ''' extendValue 2.42 give (0,0,-2.42), tagged with xPointID.
    ''' </summary>
    Private Function mGetHoleExtendPivot(extendValue As Double, xHoleCollar As Point3, xHoleToe As Point3, xPointID As Integer) As DatamineHole.HolePoint
        Dim uv As Vector3 = (xHoleToe - xHoleCollar).norm()
        Dim newPoint As Point3 = xHoleCollar - extendValue * uv
        Return New DatamineHole.HolePoint(newPoint.x, newPoint.y, newPoint.z, xPointID)
    End Function

    ''' <summary>
    ''' Closes a collected ring: its plane runs through the first hole and the collar of the hole
    ''' with key xLastHoleKey, which give its azimuth, dip and its origin on the path. Each hole's
    ''' pivot is extended to hole burden, and the ring is added to xRings.
    ''' </summary>
    Private Sub mAddDatamineRing(xRing As DatamineRing, xLastHoleKey As Integer, xAegisPath As AegisPath, xRings As List(Of DatamineRing))
        ' The plane is spanned by the first hole's collar and toe and the collar of the hole keyed
        ' xLastHoleKey, so that key must exist in Holes.
        Dim xRingPlane As Plane3 = New Plane3(xRing.Holes(0).Points(0), xRing.Holes(0).Points(1), xRing.Holes(xLastHoleKey).Points(0))
        ' The ring origin is the point where the reference path meets this plane.
        Dim ringOrigin3 As Point3 = UUBase.Common.Math.Geometry.PiecewiseLinearPath3.FindIntersectionOfReferenceLineAndPlane(xAegisPath, xRingPlane)
        xRing.Azimuth = mGetAzimuthFromPlane3(xRingPlane)
        xRing.Dip = mGetDipFromPlane3(xRingPlane)
        xRing.Origin = ringOrigin3

        ' extend holes to hole burden
        For Each hole As KeyValuePair(Of Integer, DatamineHole) In xRing.Holes
            ' Each pivot lies 2.42 behind its hole's collar along the hole's axis and takes the
            ' hole's key as its point id.
            hole.Value.Pivot = mGetHoleExtendPivot(2.42, hole.Value.Points(0), hole.Value.Points(1), hole.Key)
        Next

        xRings.Add(xRing)
    End Sub

    Private Sub mSelectPath1Flyout_Dialog_Accepted(sender As Object, e As EventArgs)
        ' The first CAD path serves as the reference line for every ring origin, so at least one
        ' path must exist.
        If _global.ActiveProject.CADPaths.Count = 0 Then
            MessageBox.Show(Me, My.Resources.Error_No_Paths)
            Exit Sub
        End If

        Dim xPath = mSelectPath1FlyoutSelectedPath()
        If String.IsNullOrEmpty(xPath) OrElse Not File.Exists(xPath) Then
            Exit Sub
        End If

        Dim xDXFDocument As New DXFDocument()

        xDXFDocument.Read(xPath)
        Dim xAegisPath As AegisPath = DirectCast(_global.ActiveProject.CADPaths(0), AegisPath)
        Dim xRingLayer As String = String.Empty


        Dim xRingSets As New List(Of DatamineRing)
        ' Holes gather in this ring until the polyline layer changes.
        Dim xCurrentDatamineRing As New DatamineRing
        ' The counter starts at 1 but the first polyline resets it to 0, so hole keys run 0, 1, 2,
        ' … within each ring.
        Dim xHoleCounter As Integer = 1


        For Each sectionItem As KeyValuePair(Of String, DXFSection) In xDXFDocument.Sections

            If sectionItem.Value.Meshes IsNot Nothing Then
                Dim xmeshCount = sectionItem.Value.Meshes.Count
            End If

            If sectionItem.Value.Lines IsNot Nothing Then

                Dim xLineCount = sectionItem.Value.Lines.Count
            End If

            If sectionItem.Value.Entities IsNot Nothing AndAlso sectionItem.Value.Entities.Count > 0 Then

                For Each xEntity In sectionItem.Value.Entities
                    ' Only DXF polylines become holes; every other entity type is skipped.
                    If TypeOf (xEntity) Is Entities.DXFPolyline Then
                        Dim xDxfPolyline As Entities.DXFPolyline = xEntity

                        ' The first polyline opens the first ring, and only that ring gets
                        ' DrillRingName "0.0", which mCreateRingSetFromRings compares with drill
                        ' names.
                        If String.IsNullOrEmpty(xRingLayer) Then
                            xCurrentDatamineRing.Name = xDxfPolyline.Layer
                            xHoleCounter = 0
                            xRingLayer = xDxfPolyline.Layer
                            xCurrentDatamineRing.DrillRingName = "0.0"

                        ElseIf Not xRingLayer = xDxfPolyline.Layer Then
                            ' New ring
                            mAddDatamineRing(xCurrentDatamineRing, xHoleCounter - 1, xAegisPath, xRingSets)
                            xCurrentDatamineRing = New DatamineRing
                            ' Rings split whenever consecutive polylines change layer, so a layer
                            ' seen again later opens a separate ring. Layers R1, R1, R2, R1 give
                            ' rings R1 with 2 holes, R2 with 1 and R1 with 1.
                            xCurrentDatamineRing.Name = xDxfPolyline.Layer
                            xHoleCounter = 0
                            xRingLayer = xDxfPolyline.Layer
                        End If

                        Dim xNewHole As New DatamineHole
                        xNewHole.Name = xHoleCounter.ToString()
                        ' The first two vertices become the collar (point id 0) and the toe (point
                        ' id 1); any further vertices are not used.
                        xNewHole.Points.Add(New DatamineHole.HolePoint(xDxfPolyline.Vertices(0).X, xDxfPolyline.Vertices(0).Y, xDxfPolyline.Vertices(0).Z, 0))
                        xNewHole.Points.Add(New DatamineHole.HolePoint(xDxfPolyline.Vertices(1).X, xDxfPolyline.Vertices(1).Y, xDxfPolyline.Vertices(1).Z, 1))
                        xCurrentDatamineRing.Holes.Add(xHoleCounter, xNewHole)
                        xHoleCounter = xHoleCounter + 1
                    End If
                Next
            End If
        Next

        ' No layer change follows the final ring, so it is closed here the same way.
        If xCurrentDatamineRing.Holes.Count > 0 Then mAddDatamineRing(xCurrentDatamineRing, xHoleCounter - 1, xAegisPath, xRingSets)

        ' The drill is settled before the RingSet is built, because the RingSet constructor takes
        ' the project's drill.
        Me.mCreateRingSetFromRings(xRingSets)


        ' Default drilling parameters are created only when the project has none; they must exist
        ' before the loop below, which clones them into each RingEntity.
        If _global.ActiveProject.DrillingParameters Is Nothing Then
            _global.ActiveProject.DrillingParameters = New DrillingParameters
            With _global.ActiveProject.DrillingParameters
                .ExtendToBreakthrough = False
                .HoleRadius = 0.05
                .IgnoreContacts = False
                .IntervalOffset = 0.0
                .IntervalWidth = 1.0
                .Rotation = 0
                .Spacing = 1.0
                .UseInterval = False
                .UseOffsetLine = False
                .UseTrueBurdens = False
                .UseTrueOffset = False
                .MinAngle = -Math.PI / 2
                .MaxAngle = +Math.PI / 2
                .MaxHoleLength = 60
                .MinHoleLength = 1.5
                .MinCollarSpacing = 0.25
                .OffsetToContact = 0
                .ParallelHoles = True
            End With
        End If

        ' The ring set is named after the file, marked as imported, and refers to the first CAD
        ' path and the current drill.
        Dim xRingSet = New RingSet(Path.GetFileName(xPath), RingSet.SourceType.Imported, xPath, xAegisPath, _global.ActiveProject.Drill)

        xRingSet.Visible = True

        _global.ActiveProject.ActiveScenario.RingSets.Add(xRingSet)

        For Each xDatamineRing In xRingSets
            ' Each Datamine ring becomes a Ring and then a RingEntity, added in the order the
            ' rings were collected.
            Dim xRing As Ring = mCreateRingFromDatamineRing(xDatamineRing)

            Dim xAegisRingEntity As RingEntity = mCreateRingEntityFromRing(xRing)

            xRingSet.RingEntities.Add(xAegisRingEntity)
        Next

        ' The first ring is selected only when the set is not empty.
        If xRingSet.RingEntities.Count > 0 Then
            xRingSet.SelectedRing = xRingSet.RingEntities.First()
        End If

    End Sub


End Class
