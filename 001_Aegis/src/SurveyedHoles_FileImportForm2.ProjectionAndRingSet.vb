' Builds an exportable surveyed ring set from matched planned and surveyed rings and holes, and
' shows the matched pairs in the form's CAD viewport and hole layout control. GenerateRingSet
' walks RingBindingList_generated and, for each included match, builds a ring with the holes its
' HoleBindingList_generated entry includes. It copies ring-set and ring parameters from
' RingSetWithData_Original and the planned rings. Surveyed-only rings then go through
' ProjectSurveyedRing, which redraws their holes from the matching CAD_context ring under an
' inverted transform. SelectResultingRing and the grid-driven drawing both rely on GenerateRingSet
' having filled RingSetWithData_generated first.
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities.Strings
Imports UU_CAD
Imports UU_IO
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.BindingList
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass

    ' for constructing a new ring set
    Private RingSetWithNoData_Original As RingSet
    ''' <summary>
    ''' Output of GenerateRingSet; rebuilt from scratch on every call and handed to
    ''' HoleLayoutControl1 as its ring set.
    ''' </summary>
    Private RingSetWithData_generated As RingSet
    ''' <summary>
    ''' Source of the ring-set parameters, naming conventions, stope outline and reference line that
    ''' the generated set and the projection reuse.
    ''' </summary>
    Private RingSetWithData_Original As RingSet
    ''' <summary>
    ''' Rings looked up by ID to supply the untransformed hole geometry that ProjectSurveyedRing
    ''' transforms onto a target ring.
    ''' </summary>
    Private CAD_context As RingSet

    ''' <summary>
    ''' When this is a SurveyedHolesIREDESReader with TransformationMatrixIncluded set, its per-ring
    ''' matrices take precedence over any transform built from the reference line.
    ''' </summary>
    Private Readers As AbstractRingReader
    ''' <summary>
    ''' Both ProjectSurveyedRing overloads return without changing anything while this is False.
    ''' </summary>
    Private RawDataLoaded As Boolean

    ''' <summary>
    ''' Ring pairings in grid order; only entries with IncludeRing set reach the generated set.
    ''' </summary>
    Private RingBindingList_generated As StromaBindingList(Of SureveyedHoles.RingMatch)
    ''' <summary>
    ''' Hole pairings for each ring pairing; a ring pairing with no key here yields a ring with no
    ''' holes.
    ''' </summary>
    Private HoleBindingList_generated As Dictionary(Of SureveyedHoles.RingMatch, StromaBindingList(Of SureveyedHoles.HoleMatch))

    ''' <summary>
    ''' Passed to each IREDES ring built in the two-ring projection as its TransformationType.
    ''' </summary>
    Private DefaultTransformation As IREDES.Core.Ring.Transformation

    ''' <summary>
    ''' The two-ring projection sets this field to ReferenceLine when no drill-height origin can be
    ''' found, so the fallback persists into later calls.
    ''' </summary>
    Private DefaultOrigin As OriginType

    ''' <summary>
    ''' Target height used to offset the nearest pivot along the drill line when DefaultOrigin is
    ''' DrillHeight.
    ''' </summary>
    Private DefaultApproximateDrillHeight As Double


#Region " General "

#Region " Ring Projection "

    ''' <summary>
    ''' Overwrites each hole's collar and toe on the given ring with the matching CAD_context ring's
    ''' hole at the same index, transformed by the inverse of the reader's per-ring matrix (identity
    ''' when no matrix was read). The plane is then re-estimated from the new hole positions.
    ''' </summary>
    Private Sub ProjectSurveyedRing(SurveyedRingToBeProjected As RingEntity)

        Dim SRing As UUBase.Common.Core.Ring = Nothing
        If Not RawDataLoaded OrElse
            SurveyedRingToBeProjected Is Nothing Then Return

        ' First throws if CAD_context has no ring with this ID, so the ring must already be
        ' present there.
        SRing = (
            From i In CAD_context.RingEntities
            Where i.ID = SurveyedRingToBeProjected.ID
            ).First().Ring.Clone

        Dim Tx As Matrix4 = Matrix4.Identity()
        Dim s As SurveyedHolesIREDESReader = TryCast(Readers, SurveyedHolesIREDESReader)
        If s IsNot Nothing AndAlso s.TransformationMatrixIncluded Then
            Tx = Matrix4.Inverse(s.TransformationMatrix(SRing.Id))
        End If

        If SRing IsNot Nothing Then

            ' Holes are paired purely by index, so the CAD_context ring needs at least as many
            ' holes as the target ring.
            For i As Integer = 0 To SurveyedRingToBeProjected.Ring.Holes.Count - 1

                SurveyedRingToBeProjected.Ring.Holes(i).Collar =
                    SRing.Holes(i).Collar.transform(Tx.Rows)

                SurveyedRingToBeProjected.Ring.Holes(i).Toe =
                    SRing.Holes(i).Toe.transform(Tx.Rows)
            Next

        End If

        ' The plane is derived from the projected holes rather than kept, and ReferencePoint is
        ' cleared after it.
        SurveyedRingToBeProjected.Ring.plane = Nothing
        SurveyedRingToBeProjected.Ring.plane = RingEntityCalculations.CalculateApproximateRingPlane(SurveyedRingToBeProjected)
        SurveyedRingToBeProjected.ReferencePoint = Nothing

    End Sub

    ''' <summary>
    ''' Projects a surveyed ring's holes into a frame tied to its planned ring. The reader's
    ''' per-ring matrix is preferred. Otherwise the frame is built at the point where the original
    ''' reference line crosses the planned ring plane. Unlike the single-ring overload, the surveyed
    ''' ring takes a copy of the planned plane instead of a recalculated one.
    ''' </summary>
    Private Sub ProjectSurveyedRing(PlannedRing As RingEntity, SurveyedRing As RingEntity)

        If Not RawDataLoaded OrElse
        PlannedRing Is Nothing OrElse
        SurveyedRing Is Nothing Then Return

        Dim sRing As UUBase.Common.Core.Ring = (
            From i In CAD_context.RingEntities
            Where i.ID = SurveyedRing.ID
            ).First().Ring.Clone

        Dim Tx As Matrix4 = Matrix4.Identity()
        Dim s As SurveyedHolesIREDESReader = TryCast(Readers, SurveyedHolesIREDESReader)
        If s IsNot Nothing AndAlso s.TransformationMatrixIncluded Then
            Tx = Matrix4.Inverse(s.TransformationMatrix(sRing.Id))
        Else
            ' Fallback path: build a local frame on the planned ring's plane, anchored where
            ' RingSetWithData_Original's reference line meets it.
            Dim RingPlane As Plane3 = PlannedRing.getPlane()
            Dim Intersection As Point3 = If(RingSetWithData_Original IsNot Nothing AndAlso RingSetWithData_Original.ReferenceLine IsNot Nothing,
                                            RingSetWithData_Original.ReferenceLine.intersectionPoint(RingPlane),
                                            Nothing)
            ' With no reference line or no intersection there is no anchor, so the surveyed ring
            ' is left entirely untouched, plane included.
            If Intersection Is Nothing Then Return

            ' X lies in the ring plane perpendicular to Up, and Y completes the in-plane pair, so
            ' -Y points down within the ring plane.
            Dim XAxis As Vector3 = Vector3.Up.crossProduct(RingPlane.normal).norm()
            Dim YAxis As Vector3 = RingPlane.normal.crossProduct(XAxis).norm()

            Dim LocalPlane As New CoordinatePlane3(Intersection, XAxis, YAxis)
            Dim AlternateOrigin As Point3 = Nothing

            ' Drill-height origin: start from the pivot nearest a line running down the ring plane
            ' from the intersection, then shift along that line.
            If DefaultOrigin = OriginType.DrillHeight Then
                Dim DrillLine As New Line(Intersection, -1.0 * YAxis)
                Dim PivotRegion As PivotingRegion2 = PlannedRing.PivotingRegion
                If PivotRegion IsNot Nothing Then
                    AlternateOrigin = PivotRegion.FindNearestPivot(DrillLine)
                    Dim Projection As Double = DrillLine.getProjectionComponentOf(AlternateOrigin)
                    ' The pivot's distance along the drill line is reduced by the gap between the
                    ' configured drill height and the region's pivot height; e.g. pivot at 3.0
                    ' along the line, drill height 1.8, pivot height 0.6 gives the point at 3.0 -
                    ' 1.2 = 1.8.
                    AlternateOrigin = DrillLine.getPointAt(Projection - (DefaultApproximateDrillHeight - PivotRegion.PivotHeight))
                End If
                ' Without a pivoting region the drill-height origin cannot be found, so the field
                ' is switched to ReferenceLine and the intersection is used instead.
                If AlternateOrigin Is Nothing Then
                    DefaultOrigin = OriginType.ReferenceLine
                End If
            End If

            ' The IREDES ring carries both candidate origins; the flags below choose which one
            ' GetTransform uses.
            Dim IredesRing As New IREDES.Core.Ring(PlannedRing.Id, CType(LocalPlane, Plane3), Intersection)
            If AlternateOrigin IsNot Nothing Then
                IredesRing.AlternateTransformationOrigin = AlternateOrigin
            End If
            If Intersection IsNot Nothing Then
                IredesRing.ReferenceLineIntersection = Intersection
            End If
            If DefaultOrigin = OriginType.DrillHeight Then
                IredesRing.UseAlternateTransformationOrigin = True
            Else
                IredesRing.UseReferenceLineIntersectionAsTransformationOrigin = True
            End If
            IredesRing.TransformationType = DefaultTransformation

            ' GetTransform maps ring-local to world, so its inverse is what takes the surveyed
            ' world coordinates into the local frame.
            Tx = Matrix4.Inverse(New Matrix4(IredesRing.GetTransform()))
        End If

        ' A new Plane3 is built from the planned normal and offset rather than sharing the planned
        ' ring's plane object.
        SurveyedRing.Ring.plane = New Plane3(PlannedRing.Ring.plane.normal, PlannedRing.Ring.plane.d)

        If sRing IsNot Nothing Then

            ' Same index pairing as the single-ring overload: the CAD_context ring must have at
            ' least as many holes as the surveyed ring.
            For i As Integer = 0 To SurveyedRing.Ring.Holes.Count - 1
                SurveyedRing.Ring.Holes(i).Collar = sRing.Holes(i).Collar.transform(Tx.Rows)
                SurveyedRing.Ring.Holes(i).Toe = sRing.Holes(i).Toe.transform(Tx.Rows)
            Next

        End If

    End Sub

#End Region


#Region " Panel Controls "

    ''' <summary>
    ''' Redraws the CAD viewport from the current grid selection. A hole-grid selection takes
    ''' precedence over a ring-grid selection, and with neither selected the viewport is left
    ''' cleared.
    ''' </summary>
    Private Sub DisplaySelectedHolePairsInCAD()
        CadViewport.CADPaths.Clear()

        ' For hole pairs, both the surveyed and the planned hole of each selected match are drawn,
        ' each through DrawHole.
        If StromaSuperGrid_Holes.PrimaryGrid.SelectedRowCount > 0 Then

            With StromaSuperGrid_Holes
                For Each CGridRow As GridRow In .PrimaryGrid.SelectedRows()
                    If CGridRow IsNot Nothing Then
                        Dim Item As SureveyedHoles.HoleMatch =
                            CGridRow.DataItem
                        If Item IsNot Nothing AndAlso
                        Item.SurveyedHole IsNot Nothing Then _
                            CadViewport.CADPaths.AddRange(
                            DrawHole(Item.SurveyedHole)
                            )
                        If Item IsNot Nothing AndAlso
                        Item.PlannedHole IsNot Nothing Then _
                            CadViewport.CADPaths.AddRange(
                            DrawHole(Item.PlannedHole)
                            )
                    End If
                Next
            End With
        ElseIf StromaSuperGrid_Rings.PrimaryGrid.SelectedRowCount > 0 Then
            ' For ring pairs every hole of both the planned and the surveyed ring is drawn.
            With StromaSuperGrid_Rings
                For Each CGridRow As GridRow In .PrimaryGrid.SelectedRows()
                    If CGridRow IsNot Nothing Then
                        Dim Item As SureveyedHoles.RingMatch =
                        CGridRow.DataItem
                        If Item.PlannedRing IsNot Nothing Then
                            For Each Hole In Item.PlannedRing.Ring.Holes
                                CadViewport.CADPaths.AddRange(
                                    DrawHole(Hole)
                                    )
                            Next
                        End If
                        If Item.SurveyedRing IsNot Nothing Then
                            For Each Hole In Item.SurveyedRing.Ring.Holes
                                CadViewport.CADPaths.AddRange(
                                    DrawHole(Hole)
                                    )
                            Next
                        End If
                    End If
                Next
            End With
        End If
        ' Called in every branch so a cleared path list is also shown.
        CadViewport.Update()
    End Sub

    ''' <summary>
    ''' Returns up to two paths per hole, the surveyed polyline in the surveyed colour and the
    ''' planned polyline in the planned colour; an empty list for Nothing or a hole with neither
    ''' line.
    ''' </summary>
    Private Function DrawHole(Hole As UUBase.Common.Core.Hole) As List(Of CADLinearPath)
        Dim PathList As New List(Of CADLinearPath)

        If Hole Is Nothing Then Return PathList

        If Hole.Surveyed IsNot Nothing Then
            PathList.Add(New CADLinearPath(Hole.Surveyed.Polyline.Points, CADSurveyedHoleColor))
        End If
        If Hole.Planned IsNot Nothing Then
            PathList.Add(New CADLinearPath(Hole.Planned.Polyline.Points, CADPlannedHoleColor))
        End If

        Return PathList
    End Function

#End Region


#End Region

#Region " Ring Layout "

    ''' <summary>
    ''' Selects in the layout control the generated ring for a grid pairing, using the same ID
    ''' GenerateRingSet gave it: the surveyed ID whenever a surveyed ring exists, otherwise the
    ''' planned ID.
    ''' </summary>
    Public Sub SelectResultingRing(ringBindingEntry As SureveyedHoles.RingMatch)

        If ringBindingEntry Is Nothing Then Exit Sub

        If ringBindingEntry.PlannedRing Is Nothing AndAlso
            ringBindingEntry.SurveyedRing Is Nothing Then Exit Sub

        ' Nothing can be selected before GenerateRingSet has built the set.
        If RingSetWithData_generated Is Nothing Then Exit Sub

        ' Indexing with (0) needs a ring with that ID in the generated set, which holds only
        ' pairings with IncludeRing set.
        If ringBindingEntry.PlannedRing Is Nothing AndAlso ringBindingEntry.SurveyedRing IsNot Nothing Then
            Dim SurveyedOnlyID = ringBindingEntry.SurveyedRingID

            Dim SurveyedOnlyvalids = From s In RingSetWithData_generated.RingEntities Where s.ID = SurveyedOnlyID
            HoleLayoutControl1.RingSet.SelectedRing = SurveyedOnlyvalids(0)
            HoleLayoutControl1.SelectedRing = HoleLayoutControl1.RingSet.SelectedRing

        ElseIf ringBindingEntry.PlannedRing IsNot Nothing AndAlso ringBindingEntry.SurveyedRing Is Nothing Then
            Dim PlannedID = ringBindingEntry.PlannedRingID

            Dim Plannedvalids = From s In RingSetWithData_generated.RingEntities Where s.ID = PlannedID
            HoleLayoutControl1.RingSet.SelectedRing = Plannedvalids(0)
            HoleLayoutControl1.SelectedRing = HoleLayoutControl1.RingSet.SelectedRing

        Else
            ' Both rings present: GenerateRingSet names such rings by the surveyed ID, so the
            ' lookup uses it too.
            Dim SurveyedID = ringBindingEntry.SurveyedRingID

            Dim Surveyedvalids = From s In RingSetWithData_generated.RingEntities Where s.ID = SurveyedID
            HoleLayoutControl1.RingSet.SelectedRing = Surveyedvalids(0)
            HoleLayoutControl1.SelectedRing = HoleLayoutControl1.RingSet.SelectedRing

        End If

    End Sub

#End Region

#Region " Aegis.Charting Output Generation "

    ''' <summary>
    ''' Builds RingSetWithData_generated from the included pairings and loads it into
    ''' HoleLayoutControl1, restoring the previous selection by ID. Planned-only rings get the
    ''' planned plane and no surveyed data. Surveyed-only rings are projected and wrapped in a fresh
    ''' entity. Paired rings take the surveyed ID and the planned plane.
    ''' </summary>
    Private Sub GenerateRingSet()

        Dim PreviousSelection As RingEntity

        ' Exits silently, leaving any earlier generated set in place, when any source, binding
        ' list or file name is missing.
        If RingSetWithData_Original Is Nothing OrElse
            RingSetWithNoData_Original Is Nothing OrElse
            RingBindingList_generated Is Nothing OrElse
            HoleBindingList_generated Is Nothing OrElse
            Filenames Is Nothing OrElse
            Filenames.Count = 0 Then Exit Sub

        ' Identity, reference line and drill come from the no-data original, while the parameters
        ' below come from the with-data original.
        RingSetWithData_generated = New RingSet(
                    RingSetWithNoData_Original.ID,
                    RingSet.SourceType.Surveyed,
                    Filenames.ConvertToCsvList,
                    RingSetWithNoData_Original.ReferenceLine,
                    RingSetWithNoData_Original.Drill
                    )

        If RingSetWithData_Original.LoadingParameters IsNot Nothing Then
            RingSetWithData_generated.LoadingParameters =
                RingSetWithData_Original.LoadingParameters.Clone
        End If

        If RingSetWithData_Original.DrillingParameters IsNot Nothing Then
            RingSetWithData_generated.DrillingParameters =
                RingSetWithData_Original.DrillingParameters.Clone
        End If

        If RingSetWithData_Original.PrimingParameters IsNot Nothing Then
            RingSetWithData_generated.PrimingParameters =
                RingSetWithData_Original.PrimingParameters.Clone
        End If

        If RingSetWithData_Original.StopeLayoutParameters IsNot Nothing Then
            RingSetWithData_generated.StopeLayoutParameters =
                RingSetWithData_Original.StopeLayoutParameters.Clone
        End If

        ' Unlike the parameter objects above, this is assigned without Clone.
        If RingSetWithData_Original.SurveyedHoleInformation IsNot Nothing Then
            RingSetWithData_generated.SurveyedHoleInformation =
                RingSetWithData_Original.SurveyedHoleInformation
        End If

        RingSetWithData_generated.RingNamingConvention = RingSetWithData_Original.RingNamingConvention
        RingSetWithData_generated.HoleNamingConvention = RingSetWithData_Original.HoleNamingConvention

        RingSetWithData_generated.StopeOutline =
            RingSetWithData_Original.StopeOutline

        If RingSetWithData_generated.LoadingParameters IsNot Nothing Then

            'explosive information is not MB 
            RingSetWithData_generated.LoadingParameters.Explosive = Nothing

        End If


        If RingSetWithData_generated.PrimingParameters IsNot Nothing Then
            'wipe out explosive specifics since they are MB detonators and cannot be exported
            RingSetWithData_generated.PrimingParameters.Detonator =
                Nothing
            RingSetWithData_generated.PrimingParameters.Primer =
                Nothing
        End If

        ' Each included pairing yields exactly one ring, which keeps the ring ID chosen in the
        ' branches below.
        For Each match As SureveyedHoles.RingMatch In RingBindingList_generated

            If match.IncludeRing Then
                Dim newRing As RingEntity = Nothing
                Dim PlannedNotSurveyedRing As UUBase.Common.Core.Ring

                ' Planned only: the ring gets the planned ID and plane but keeps Unedited state,
                ' since no survey touched it.
                If match.PlannedRing IsNot Nothing AndAlso
                    match.SurveyedRing Is Nothing Then

                    PlannedNotSurveyedRing = New UUBase.Common.Core.Ring(match.PlannedRing.Id)

                    PlannedNotSurveyedRing.plane = match.PlannedRing.Ring.plane

                    newRing = New RingEntity(PlannedNotSurveyedRing)
                    newRing.EditState = RingEntity.EditStates.Unedited

                ElseIf match.SurveyedRing IsNot Nothing AndAlso
                        match.PlannedRing Is Nothing Then

                    ' Surveyed only: no planned plane exists, so one is estimated from the
                    ' surveyed holes, and the first collar becomes the reference point; First
                    ' needs at least one surveyed hole.
                    Dim SurveyedNotPlannedRing = New UUBase.Common.Core.Ring(match.SurveyedRing.Id)

                    SurveyedNotPlannedRing.plane = RingEntityCalculations.CalculateApproximateRingPlane(match.SurveyedRing)

                    newRing = New RingEntity(SurveyedNotPlannedRing)
                    newRing.ReferencePoint = match.SurveyedRing.Ring.Holes.First.Collar

                    newRing.EditState = RingEntity.EditStates.SurveyedHolesImported

                ElseIf match.SurveyedRing IsNot Nothing AndAlso
                        match.PlannedRing IsNot Nothing Then

                    ' Paired rings are named by the surveyed ID, which SelectResultingRing relies
                    ' on when both rings exist.
                    Dim SurveyedAndPlannedRing = New UUBase.Common.Core.Ring(match.SurveyedRing.Id)

                    SurveyedAndPlannedRing.plane = match.PlannedRing.Ring.plane '' May mislead users if there is a 
                    newRing = New RingEntity(SurveyedAndPlannedRing)
                    newRing.EditState = RingEntity.EditStates.SurveyedHolesImported

                    '' Possible Improvement:  Use this to interpolate between the collar points for the planned projects,
                    '' With weights for the collar positions of each ring such that the ring is able to hug all of the surveyed holes.

                End If

                'Downholes is bound to center of ring, and only modified when surveyhole file is imported
                newRing.Downholes = RingSetWithNoData_Original.Downholes

                ' preserve all ring data into newRing Entity

                If newRing IsNot Nothing AndAlso match.PlannedRing IsNot Nothing Then
                    'for each new ring, bind these properties of the planned ring to new generated ring
                    ' ***** AEGIS-2211 *****
                    If match.PlannedRing.DrillingParameters IsNot Nothing Then
                        newRing.DrillingParameters = match.PlannedRing.DrillingParameters.Clone
                    End If
                    newRing.HoleNamingConvention = match.PlannedRing.HoleNamingConvention 'same hole naming system for all rings based on prefix/start sequence

                    If match.PlannedRing.PivotingRegion IsNot Nothing Then
                        newRing.PivotingRegion = match.PlannedRing.PivotingRegion
                    End If

                    ' The planned pivot points replace the new ring's only when the planned ring
                    ' has at least one.
                    If RingEntityCalculations.GetPivotCount(match.PlannedRing) > 0 Then
                        newRing.Ring.PivotPoints.Clear()
                        newRing.Ring.PivotPoints.AddRange(match.PlannedRing.Ring.PivotPoints)
                    End If

                    newRing.PivotingRegionIsManual = match.PlannedRing.PivotingRegionIsManual
                    ' Undrilled holes are replaced wholesale by the planned ring's list.
                    newRing.Ring.UnDrilledHoles.Clear()
                    newRing.Ring.UnDrilledHoles.AddRange(match.PlannedRing.Ring.UnDrilledHoles)

                End If


                '*********************************************************************************************************************


                'Now add the holes from the surveyed holes list being imported ** A - D are arbitrary generated ring names
                If HoleBindingList_generated.ContainsKey(match) Then
                    ' Excluded holes and pairings with neither hole are skipped, so the new ring
                    ' can end up with fewer holes than either source.
                    For Each matchedHole As SureveyedHoles.HoleMatch In HoleBindingList_generated(match)
                        If matchedHole.IncludeHole AndAlso (matchedHole.PlannedHole IsNot Nothing OrElse matchedHole.SurveyedHole IsNot Nothing) Then

                            'Create new Holes based on existing planned holes' and importate surveyed holes' attributes
                            Dim newHoleEntity As UUBase.Common.Core.Hole = Nothing
                            If matchedHole.PlannedHole IsNot Nothing Then
                                ' With a planned hole the new hole starts as a straight planned
                                ' hole that carries the planned charges, pivot point and drilling
                                ' parameters, and the survey is layered on top.
                                newHoleEntity = UUBase.Common.Core.HoleFactory.NewStraightHole(matchedHole.PlannedHole.Id, matchedHole.PlannedHole.Collar, matchedHole.PlannedHole.Toe, matchedHole.PlannedHole.Radius, False)

                                If matchedHole.PlannedHole.Charges IsNot Nothing AndAlso matchedHole.PlannedHole.Charges.Count > 0 Then
                                    UUBase.Common.Core.HoleExtensions.CloneChargesOnTo(newHoleEntity, matchedHole.PlannedHole)
                                End If

                                newHoleEntity.PivotPoint = matchedHole.PlannedHole.PivotPoint

                                If matchedHole.PlannedHole.DrillingParameters IsNot Nothing Then
                                    newHoleEntity.DrillingParameters = matchedHole.PlannedHole.DrillingParameters.Clone
                                End If

                                If matchedHole.SurveyedHole IsNot Nothing Then

                                    ' The surveyed line is cloned so the radius and comment edits
                                    ' below stay off the surveyed source.
                                    Dim surveyedPoints As UUBase.Common.Core.HoleLine = matchedHole.SurveyedHole.Surveyed.Clone

                                    ' A surveyed line with no radius (NaN) takes the planned
                                    ' hole's radius.
                                    If Double.IsNaN(surveyedPoints.Radius) Then
                                        surveyedPoints.Radius = matchedHole.PlannedHole.Radius
                                    End If
                                    surveyedPoints.Comments = matchedHole.Comments

                                    'send boolean CopyCharges value in ConvertToSurveyedHole()
                                    newHoleEntity.ConvertToSurveyedHole(surveyedPoints, matchedHole.PlannedHole, CopyCharges)
                                Else
                                    newHoleEntity.Comments = matchedHole.Comments
                                End If

                            Else
                                ' Surveyed only: the hole is built straight from the surveyed
                                ' polyline, with its radius, breakthrough and the pairing's
                                ' comments.
                                newHoleEntity = UUBase.Common.Core.HoleFactory.NewHoleFromPolyline(matchedHole.SurveyedHole.Id, matchedHole.SurveyedHole.Polyline.Points.ToList, matchedHole.SurveyedHole.Radius, matchedHole.SurveyedHole.Breakthrough, matchedHole.Comments, True)

                            End If

                            ' The pairing's breakthrough value overrides whatever the factory or
                            ' conversion set, for every kind of hole.
                            newHoleEntity.Breakthrough = matchedHole.Breakthrough

                            newRing.Ring.Holes.Add(newHoleEntity)

                        End If

                    Next
                End If

                ' Surveyed-only rings have no planned frame, so their holes are redrawn from
                ' CAD_context and the plane re-estimated before the ring is added.
                If match.SurveyedRing IsNot Nothing AndAlso match.PlannedRing Is Nothing Then
                    ProjectSurveyedRing(newRing)
                    ' Only EditState and Downholes carry over to the new entity; other
                    ' entity-level values set above, such as the planned-ring properties, do not.
                    Dim ProjectedRing As New RingEntity(newRing.Ring)
                    ProjectedRing.EditState = newRing.EditState
                    ProjectedRing.Downholes = newRing.Downholes
                    newRing = ProjectedRing
                End If
                ' Holes are reordered after the ring joins the set.
                RingSetWithData_generated.RingEntities.Add(newRing) 'This is == generate a linear list from dict
                newRing.ReOrderHoles()
            End If

        Next

        ' Captured before the control is reset, since the reset clears SelectedRing.
        PreviousSelection = HoleLayoutControl1.SelectedRing

        ' Detaching and refreshing before attaching the new set makes the control drop anything
        ' drawn from the previous set.
        HoleLayoutControl1.RingSet = Nothing
        HoleLayoutControl1.SelectedRing = Nothing
        HoleLayoutControl1.Refresh()
        HoleLayoutControl1.RingSet = RingSetWithData_generated

        ' Selectedvalids(0) assumes the previously selected ID is still among the generated rings;
        ' excluding that ring leaves the query empty.
        If PreviousSelection IsNot Nothing AndAlso HoleLayoutControl1.RingSet IsNot Nothing Then
            Dim Selectedvalids = From s In RingSetWithData_generated.RingEntities Where s.ID = PreviousSelection.ID
            HoleLayoutControl1.RingSet.SelectedRing = Selectedvalids(0)
            HoleLayoutControl1.SelectedRing = HoleLayoutControl1.RingSet.SelectedRing
        End If

        HoleLayoutControl1.Refresh()

    End Sub
#End Region

End Class
