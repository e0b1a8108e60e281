' Holds the ring set's geometry helpers, its ring movement and ID cleanup, and its binary loader.
' To2d, GetRingMarkerLine and PlaneWithRightFacingX project ring and hole geometry into a 2D view
' plane. moveRings shifts rings along the reference line in proportion to its length.
' EnforceUniqueRingAndHoleIDs renames duplicate ring and hole IDs in place. ReadBinary fills the
' fields, RingEntities, paths and reports that the other methods then use. _RecalculateFlag is
' shared by QueueRecalculation and moveRings to limit how often the Application.Idle handler is
' attached.
Imports Aegis.BlockModelEvaluation
Imports Aegis.MessageLevels
Imports Aegis.Serialization
Imports calmeZo.GlobalResources
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Serialization.Binary
Imports Newtonsoft.Json
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Permissions
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Serialization
Imports UUBase.Common.Serialization.Binary
Imports UUBase.Extensions
Imports UUBase.RingGeneration
Imports UUBase.UIInterfaces

Partial Public Class RingSet
    Implements UUBase.Common.Core.Interfaces.ICoreEntity, INotifyPropertyChanged, ICloneable, IExportable, Aegis.UIInterfaces.IBinaryReportsCollection

    Private _IsMergedRingSet As Boolean
    Private _SerializationId As String
    ''' <summary>
    ''' First collar/toe circle setting, read from binary version 14 onward. On version 20 and
    ''' later, ReadBinary turns an enabled setting into overlay circles in DisplaySettings and
    ''' resets these three fields to False and 0.
    ''' </summary>
    Private _AutoGenerateCircles As Boolean
    Private _CircleRadius_Collar As Double
    Private _CircleRadius_Toe As Double
    ''' <summary>
    ''' Second circle setting, read from binary version 16 onward; unlike the first set, ReadBinary
    ''' keeps it exactly as loaded.
    ''' </summary>
    Private _AutoGenerateCircles2 As Boolean
    Private _CircleRadius_Collar2 As Double
    Private _CircleRadius_Toe2 As Double
    ''' <summary>
    ''' Cached consumable totals, all three set to Nothing together by ClearConsumableTotals.
    ''' Detonators are counted per pairing of a detonator with a Double value.
    ''' </summary>
    Private _ExplosiveTotals As Dictionary(Of UUBase.Common.Core.Explosive, Double)
    Private _PrimerTotals As Dictionary(Of UUBase.Common.Core.Primer, Integer)
    Private _DetonatorTotals As Dictionary(Of Tuple(Of UUBase.Common.Core.Detonator, Double), Integer)
    ''' <summary>
    ''' Set by QueueRecalculation and moveRings; while it is True, QueueRecalculation returns
    ''' without attaching another Application.Idle handler.
    ''' </summary>
    Private _RecalculateFlag As Boolean
    ''' <summary>
    ''' Sparse map that ReadBinary queries with RetrieveValueFromSparseDictionary and key 1000; the
    ''' result is the version bound handed to CheckVersion.
    ''' </summary>
    Private ReadOnly _BinaryVersionSupport As New Dictionary(Of Integer, Integer) From {{71, 22}}

    'Can be used to project an object's coordinates into the XY plane of the input coordinate plane
    'Transformation matrix freezes the XY plane coordinates in place, so references of the object onto that specific coordinate plane don't shift as we swing down 'theta'
    Public Function To2d(ByVal point As UUBase.Common.Math.Geometry.Point3, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3) As System.Drawing.PointF
        ' The plane supplies a matrix mapping world points into its own frame. The transformed x
        ' becomes the 2D horizontal axis and z the 2D vertical axis, so the transformed y is
        ' dropped.
        Dim transform As Double(,) = plane.getXYTransform()
        Dim newPoint As UUBase.Common.Math.Geometry.Point3 = point.transform(transform)
        Return New System.Drawing.PointF(newPoint.x, newPoint.z)
    End Function

    Public Function GetRingMarkerLine(ByVal ring As RingEntity, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal intersectionLine As UUBase.Common.Math.Geometry.Line) As UUBase.Common.Math.Geometry.LineSegmentF

        Dim minT As Double = Double.PositiveInfinity 'The lowest t-value is actually the most positive hole when flipped (up is negative)
        Dim maxT As Double = Double.NegativeInfinity 'The highest t-value is actually the most negative hole

        For Each hole As UUBase.Common.Core.Hole In ring.Ring.Holes
            ' Each collar and toe is reduced to its scalar position along the intersection line,
            ' so the marker spans from the lowest to the highest projection of any hole end in the
            ' ring.
            Dim t0 As Double = intersectionLine.getProjectionComponentOf(hole.Collar)
            Dim t1 As Double = intersectionLine.getProjectionComponentOf(hole.Toe)
            minT = System.Math.Min(minT, System.Math.Min(t0, t1))
            maxT = System.Math.Max(maxT, System.Math.Max(t0, t1))
        Next

        If (maxT - minT < 1) Then 'Keeps ring marker line minimum length
            ' Widens a short marker around its midpoint to a length of 2. Example: minT 0 and
            ' maxT 0.4 give maxT 1.2 and minT -0.8.
            maxT = 0.5 * (minT + maxT + 2)
            minT = maxT - 2
        End If

        ' Both ends are evaluated back on the 3D line and then flattened with To2d, so the segment
        ' lands in the same 2D frame as other points projected onto this plane.
        Return New UUBase.Common.Math.Geometry.LineSegmentF(To2d(intersectionLine.getPointAt(minT), plane), To2d(intersectionLine.getPointAt(maxT), plane))
    End Function

    ''' <summary>
    ''' Builds a vertical view plane that faces along the horizontal part of the reference
    ''' direction, with its origin pushed sideways by farPlaneDistance. Returns Nothing when either
    ''' input is missing.
    ''' </summary>
    Private Function PlaneWithRightFacingX(ByVal referenceDirection As UUBase.Common.Math.Geometry.Vector3, ByVal referenceStartPoint As UUBase.Common.Math.Geometry.Point3, ByVal farPlaneDistance As Double) As UUBase.Common.Math.Geometry.CoordinatePlane3

        If (referenceDirection Is Nothing) OrElse (referenceStartPoint Is Nothing) Then
            Return Nothing
        Else
            Dim _direction As UUBase.Common.Math.Geometry.Vector3 = referenceDirection
            ' Dropping z and normalising gives a unit horizontal heading; for example, direction
            ' (3, 4, 5) becomes (0.6, 0.8, 0).
            Dim _normFlatDirection As UUBase.Common.Math.Geometry.Vector3 = New UUBase.Common.Math.Geometry.Vector3(_direction.x, _direction.y, 0).norm()
            ' Crossing the heading with Up gives the horizontal unit vector perpendicular to it,
            ' which becomes the plane's X axis. For example, heading (0.6, 0.8, 0) yields (0.8,
            ' -0.6, 0).
            Dim _xDirection As UUBase.Common.Math.Geometry.Vector3 = _normFlatDirection.crossProduct(UUBase.Common.Math.Geometry.Vector3.Up).norm()
            ' The origin is the start point moved farPlaneDistance along that X axis. The heading
            ' and Up are passed with it to the CoordinatePlane3 constructor.
            Return New UUBase.Common.Math.Geometry.CoordinatePlane3(referenceStartPoint + farPlaneDistance * _xDirection, _normFlatDirection, UUBase.Common.Math.Geometry.Vector3.Up)
        End If
    End Function

    Private Sub QueueRecalculation()
        If Me._RecalculateFlag Then
            Return
        End If

        Me._RecalculateFlag = True
        ' The handler is attached once per queued recalculation and runs when the UI message loop
        ' next goes idle.
        AddHandler Application.Idle, AddressOf OnApplicationIdle
    End Sub

    Private Sub ClearConsumableTotals()
        Me._ExplosiveTotals = Nothing
        Me._PrimerTotals = Nothing
        Me._DetonatorTotals = Nothing
    End Sub

    Public Sub moveRings(ByVal rings As IEnumerable(Of RingEntity), ByVal distance As Double, ByVal selectRings As Boolean)
        Dim oldSelectedRing As RingEntity = Me._SelectedRing

        For Each r In rings
            ' ReferenceLineParameter is scaled by the reference line's length, so moving 5 units
            ' along a 200-unit line adds 0.025. The cast throws InvalidCastException unless
            ' _referenceLine is a PiecewiseLinearPath3 at runtime.
            r.ReferenceLineParameter += distance / DirectCast(Me._referenceLine, PiecewiseLinearPath3).length
            If (selectRings = True) Then
                ' Selecting each moved ring in turn lets selection-change handling run for it; the
                ' earlier selection is restored once the loop ends.
                Me.SelectedRing = r
            End If
            ' Pumps pending UI messages so the display can update between rings.
            Application.DoEvents()
        Next

        ' Only the flag is set here, without attaching the Idle handler, so later
        ' QueueRecalculation calls return early until the flag is cleared.
        Me._RecalculateFlag = True
        Me.SelectedRing = oldSelectedRing
    End Sub

    ''' <summary>
    ''' Renames rings and holes in place so that ring IDs are unique across the set and hole IDs are
    ''' unique within each ring. Later duplicates get _1, _2 and so on appended, while earlier
    ''' occurrences keep their IDs.
    ''' </summary>
    Public Sub EnforceUniqueRingAndHoleIDs()
        If (Me.RingEntities Is Nothing) Then
            Return
        End If

        'Make sure there are no duplicate IDs
        Dim ringIds As New List(Of String)
        ' ringIds holds the IDs already accepted in list order, so the first ring with a given ID
        ' keeps it and only later rings are renamed.
        For Each _ring As RingEntity In Me.RingEntities
            If ringIds.Contains(_ring.Id) Then
                Dim copyCount As Integer = 0
                Dim ringId As String = _ring.Id

                ' The loop stops once no other ring shares this ring's Id; for a pair, the second
                ' ring "R1" becomes "R1_1".
                Do While Me.RingEntities.Where(Function(f) f.Id = _ring.Id).Count > 1
                    copyCount += 1
                    _ring.Id = String.Format("{0}_{1}", ringId, copyCount)
                Loop
            End If

            ' The possibly renamed ID is recorded, so a later ring that collides with it is
            ' renamed too.
            ringIds.Add(_ring.Id)

            'Enforce unique hole IDs
            Dim holeIds As New List(Of String)
            If (_ring.Ring.Holes Is Nothing) Then
                ' A ring with no hole list is skipped and the remaining rings are still checked.
                Continue For
            End If

            ' holeIds is rebuilt for every ring, so equal hole IDs in different rings are left as
            ' they are.
            For Each hole As UUBase.Common.Core.Hole In _ring.Ring.Holes
                If holeIds.Contains(hole.Id) Then
                    Dim copyCount As Integer = 0
                    Dim holeId As String = hole.Id

                    ' Matches are counted across the hole's owning ring. For example, two holes
                    ' "H3" leave the first as "H3" and make the second "H3_1".
                    Do While hole.Ring.Holes.Where(Function(f) f.Id = hole.Id).Count > 1
                        copyCount += 1
                        hole.Id = String.Format("{0}_{1}", holeId, copyCount)
                    Loop
                End If

                holeIds.Add(hole.Id)
            Next

            If (_ring.Ring.Slot IsNot Nothing) Then
                'Rename block holes and make duplicated ones unique

                For Each hole In _ring.Ring.Slot.Holes
                    ' Every slot hole is renamed through the resource pattern, built from the slot
                    ' ID and its own ID, before the duplicate check. It then shares the ring's
                    ' holeIds list with the ordinary holes.
                    hole.Id = String.Format(My.Resources.UI_Strings.UIHelper_RingFlagBlockHolePattern, _ring.Ring.Slot.Id, hole.Id)
                    If holeIds.Contains(hole.Id) Then
                        Dim copyCount As Integer = 0
                        Dim holeId As String = hole.Id

                        Do While hole.Ring.Holes.Where(Function(f) f.Id = holeId).Count > 1
                            copyCount += 1
                            hole.Id = String.Format("{0}_{1}", hole.Id, copyCount)
                        Loop
                    End If
                    holeIds.Add(hole.Id)
                Next
            End If
        Next
    End Sub

#Region "Saving and loading"

    ''' <summary>
    ''' Reads a ring set in exactly the order its fields were written, using the leading version
    ''' number to decide which fields exist. Optional objects are preceded by a Boolean presence
    ''' flag, so reading any field out of order shifts every later read.
    ''' </summary>
    Private Sub ReadBinary(ByVal stream As Global.System.IO.Stream)

        Dim lde As Exception = Nothing
        Dim reports As New List(Of Report)

        Try
            With New BinaryReader(stream)
                Dim version As Integer = .ReadInt32()
                ' The version is checked against the bound looked up in _BinaryVersionSupport
                ' before any other field is read.
                VersionHelpers.CheckVersion(
                        calmeZo.Utilities.Helpers.DictionaryHelpers.RetrieveValueFromSparseDictionary(Of Integer)(_BinaryVersionSupport, 1000),
                        version,
                        Me.GetType().Name
                    )

                Me._id = .ReadString()
                Me._source = .ReadInt32()
                Me._sourceFile = .ReadString()

                Dim strDT As String = .ReadString()

                Dim xDT As Date
                Try
                    ' The date is stored as a round-trip ("O") string and converted to local time.
                    ' Text that does not parse falls back to the current time rather than failing
                    ' the load.
                    xDT = Date.ParseExact(strDT, "O", Globalization.CultureInfo.InvariantCulture).ToLocalTime()
                Catch ex As System.FormatException
                    xDT = DateTime.Now
                End Try

                Me._createDate = xDT


                Me._IsMergedRingSet = .ReadBoolean()

                Dim ringEntityCount As Integer = .ReadInt32()

                ' Rings are stored as a count followed by that many entries; a count of zero or
                ' less reads none.
                For i As Integer = 1 To ringEntityCount

                    Dim re As RingEntity
                    ' Up to version 21, each ring entity is written inline as a Ring followed by
                    ' versioned extras. Later versions hand the whole entity to
                    ' RingEntityBinarySerialization.
                    If version <= 21 Then
                        Dim r As Ring = RingFactory.FromBinaryStream(stream)
                        re = New RingEntity(r)

                        If (version >= 2) Then
                            If (.ReadBoolean() = True) Then
                                re.DrillingParameters = New DrillingParameters(stream)
                            End If

                            If (.ReadBoolean() = True) Then
                                re.LoadingParameters = New LoadingParameters(stream)
                            End If

                            If (.ReadBoolean() = True) Then
                                re.PrimingParameters = New PrimingParameters(stream)
                            End If

                            re.EditState = .ReadInt32()

                            If (version >= 4) Then
                                If (.ReadBoolean() = True) Then
                                    re.Ring.Slot = SlotSerialization.Read(stream)
                                    ' The slot's back reference to its ring is restored after
                                    ' reading.
                                    re.Ring.Slot.Ring = re.Ring
                                End If

                                If (.ReadBoolean() = True) Then
                                    re.SlotParameters = New SlotParameters(stream)
                                End If
                            End If
                        End If

                        If (version >= 8) Then
                            re.Downholes = .ReadBoolean()
                        End If

                        ' Version 8 alone stored a flag that, when False, is followed by a Point3.
                        ' The point is read and discarded to keep the stream aligned.
                        If (version = 8 AndAlso .ReadBoolean() = False) Then
                            .ReadPoint3()
                        End If

                        If (version >= 9) Then
                            If (.ReadBoolean() = True) Then
                                re.PivotingRegion = New PivotingRegion2(stream)
                            End If
                        End If

                        If (version >= 10) Then
                            re.UsePivotingRegionAsDrift = .ReadBoolean()
                            re.PivotingRegionIsManual = .ReadBoolean()
                        End If

                        If (version >= 13) Then
                            ' Deprecated volume mesh data is still read into its fields, so the
                            ' stream position reaches the next ring's data.
                            re.VolumeMeshColor_DEPRECATED = .ReadColor()

                            If (.ReadBoolean() = True) Then
                                re.VolumeMesh_DEPRECATED = New AegisMesh(stream)
                            End If

                            If (.ReadBoolean() = True) Then
                                re.VolumeMeshEvaluationResults_DEPRECATED = New MeshEvaluationResults()
                                re.VolumeMeshEvaluationResults_DEPRECATED.Read(stream)
                            End If
                        End If

                        If (version >= 17) Then
                            re.SlotWasManuallyChanged = .ReadBoolean()
                        End If
                    Else
                        re = RingEntityBinarySerialization.Read(stream)
                    End If

                    Me.RingEntities.Add(re)
                Next

                Me._downholes = .ReadBoolean()

                ' Before version 8, Downholes existed only at set level, so each ring inherits the
                ' set value read just above.
                If (version < 8) Then
                    For Each re As RingEntity In Me.RingEntities
                        re.Downholes = Me._downholes
                    Next
                End If

                ' Before version 18, paths were stored as plain PiecewiseLinearPath3. Their points
                ' are wrapped in a black AegisPath with empty text fields.
                If version < 18 Then
                    If (.ReadBoolean() = True) Then
                        Dim sp As PiecewiseLinearPath3 = New PiecewiseLinearPath3(stream)
                        Dim aePath As AegisPath = New AegisPath(sp.points, System.Drawing.Color.Black, String.Empty, String.Empty)
                        Me._referenceLine = aePath
                    End If

                    If (.ReadBoolean() = True) Then
                        Dim sp As PiecewiseLinearPath3 = New PiecewiseLinearPath3(stream)
                        Dim aePath As AegisPath = New AegisPath(sp.points, System.Drawing.Color.Black, String.Empty, String.Empty)
                        Me._targetLine = aePath
                    End If
                Else
                    If (.ReadBoolean() = True) Then
                        Me._referenceLine = New AegisPath(stream)
                    End If

                    If (.ReadBoolean() = True) Then
                        Me._targetLine = New AegisPath(stream)
                    End If
                End If

                If (.ReadBoolean() = True) Then
                    Me._drillRig = Project.ReadCoreEntity(Of DrillRig)(stream)
                End If

                ' Up to version 5, an older report layout followed here, and its values are read
                ' and discarded. It holds five header values, then three pages, each with a part
                ' count, three values and one Double per part.
                If (version <= 5) Then
                    If (.ReadBoolean() = True) Then
                        .ReadInt32()
                        .ReadDouble()
                        .ReadDouble()
                        .ReadDouble()
                        .ReadInt32()

                        For reportPageIdx As Integer = 1 To 3
                            Dim reportPartCount As Integer = .ReadInt32()
                            .ReadDouble()
                            .ReadInt32()
                            .ReadDouble()

                            For reportPartIdx As Integer = 0 To reportPartCount - 1
                                .ReadDouble()
                            Next
                        Next
                    End If
                End If

                Dim numberOfReports As Integer = .ReadInt32()
                For i As Integer = 1 To numberOfReports
                    Dim loadedReport As Report = Nothing
                    ' A report that fails to load still yields its recovered part. Only the first
                    ' such failure is kept, and it is raised after the rest of the stream has been
                    ' consumed.
                    Try
                        loadedReport = New Report(stream)
                    Catch ex As LoadingException(Of Report)
                        loadedReport = ex.Recovered
                        If lde Is Nothing Then
                            lde = ex
                        End If
                    End Try

                    ' Reports with no content are dropped.
                    If (loadedReport.Count > 0) Then
                        reports.Add(loadedReport)
                    End If
                Next

                If (version >= 5) Then
                    If (.ReadBoolean() = True) Then
                        Me._ringNamingConvention = New RingNamingConvention(New SequentialNamingConvention(stream))
                    End If
                End If

                If version >= 6 Then
                    If .ReadBoolean = True Then
                        Me._StopeLayoutParameters = New StopeLayoutParameters(stream)
                    End If
                    If .ReadBoolean = True Then
                        Me._DrillingParameters = New DrillingParameters(stream)
                    End If
                    If .ReadBoolean = True Then
                        Me._LoadingParameters = New LoadingParameters(stream)
                    End If
                    If .ReadBoolean = True Then
                        Me._PrimingParameters = New PrimingParameters(stream)
                    End If
                    ' A negative index means no ring was selected; otherwise it indexes
                    ' RingEntities in load order.
                    Dim selectedRingIndex As Integer = .ReadInt32()
                    If selectedRingIndex >= 0 Then
                        Me._SelectedRing = Me._RingEntities(selectedRingIndex)
                    End If
                End If


                If (version >= 7) Then
                    'Get hole naming conventions
                    For i As Integer = 0 To .ReadInt32() - 1
                        ' Naming conventions are matched to rings by position, so entry i belongs
                        ' to the i-th ring loaded above.
                        Dim tRing As RingEntity = Me.RingEntities(i)
                        If .ReadBoolean() Then
                            tRing.HoleNamingConvention = New SequentialNamingConvention(stream)
                        End If
                    Next
                End If


                If (version >= 11) Then
                    If (.ReadBoolean() = True) Then
                        Me._holeNamingConventions = New SequentialNamingConvention(stream)
                    End If
                End If

                If (version >= 12) Then
                    If version < 18 Then
                        If (.ReadBoolean() = True) Then
                            Dim sp As PiecewiseLinearPath3 = New PiecewiseLinearPath3(stream)
                            Me._offsetLine = New AegisPath(sp.points, System.Drawing.Color.Black, String.Empty, String.Empty)
                        End If
                    Else
                        If (.ReadBoolean() = True) Then
                            Me._offsetLine = New AegisPath(stream)
                        End If
                    End If
                End If

                If (version >= 14) Then
                    Me._AutoGenerateCircles = .ReadBoolean()
                    Me._CircleRadius_Collar = .ReadDouble()
                    Me._CircleRadius_Toe = .ReadDouble()
                End If

                If (version >= 15) Then
                    If (.ReadBoolean()) Then
                        _SurveyedHoleData = New List(Of SurveyedHoleData)()
                        ' The surveyed hole list is a presence flag, then a count, then that many
                        ' entries, each read by SurveyedHoleData.Read.
                        For i As Integer = 0 To .ReadInt32() - 1
                            Dim holeData As New SurveyedHoleData()
                            holeData.Read(stream)
                            _SurveyedHoleData.Add(holeData)
                        Next
                    End If
                End If

                If (version >= 16) Then
                    Me._AutoGenerateCircles2 = .ReadBoolean()
                    Me._CircleRadius_Collar2 = .ReadDouble()
                    Me._CircleRadius_Toe2 = .ReadDouble()
                End If

                If (version >= 19) Then
                    Me._SerializationId = .ReadString()
                End If

                If (version >= 20) Then

                    ' From version 20, display settings are stored as a JSON string. It is
                    ' deserialised into a data package and loaded into DisplaySettings.
                    Dim _displaySettingsDP = Aegis.Serialization.RingSetDisplaySettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Aegis.Serialization.RingSetDisplaySettingsDP)(.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings()))
                    DisplaySettings.Load(_displaySettingsDP)


                    ' Legacy circles are migrated when enabled: one toe and one collar circle are
                    ' added with the default style and stored radii, so radii 1.5 collar and 3 toe
                    ' give those circle sizes. The legacy fields are then cleared.
                    If Me._AutoGenerateCircles Then
                        Dim _defaultCircleStyle = Me._DisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings.DefaultCircleStyle
                        Me._DisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings.Circles.Add(New CircleSettings With {.Enabled = True, .LineStyle = _defaultCircleStyle, .Radius = Me._CircleRadius_Toe})
                        Me._DisplaySettings.RingViewDisplaySettings.CollarCircleOverlayDisplaySettings.Circles.Add(New CircleSettings With {.Enabled = True, .LineStyle = _defaultCircleStyle, .Radius = Me._CircleRadius_Collar})

                        Me._AutoGenerateCircles = False
                        Me._CircleRadius_Collar = 0
                        Me._CircleRadius_Toe = 0
                    End If
                End If

                If reports IsNot Nothing Then
                    If reports.Count > 0 Then
                        ' Reports from the older format are converted into binary reports, and the
                        ' originals are disposed.
                        Me._BinaryReports = BinaryReport.ConvertReportsToBinaryReports(reports)
                        reports.DisposeItemsAndClearList()
                    End If
                End If

                If version >= 21 Then
                    Dim numberOfBinaryReports As Integer = .ReadInt32()
                    ' From version 21, stored binary reports follow and are appended after any
                    ' converted ones.
                    For i As Integer = 1 To numberOfBinaryReports
                        Me._BinaryReports.Add(New BinaryReport(stream))
                    Next
                End If

                ' The deferred report failure is raised only after every field has been read.
                If lde IsNot Nothing Then
                    Throw New LoadingException(Of RingSet)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Ring_Set, Me.ID), lde)
                End If

            End With
        Catch ex As Exception When TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is LoadingException(Of RingSet)
            Throw New LoadingException(Of RingSet)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Ring_Set, Me.ID), lde)
        Catch ex As Exception
            Throw
        Finally
            ' Whether loading succeeded or failed, a set that has rings but no selection gets its
            ' first ring selected.
            If Me._SelectedRing Is Nothing AndAlso Me._RingEntities IsNot Nothing AndAlso Me._RingEntities.Count > 0 Then
                Me._SelectedRing = Me._RingEntities.First()
            End If
        End Try

    End Sub

#End Region

End Class
