' Writes a stope's rings, holes, charges and priming points to a delimited text file with one
' fixed 41-column header. Export sorts rings and holes by natural name order, then walks each
' hole, its charges and each charge's priming points, writing one row at each level. Each row
' builder calls the builder one level above it, so every row repeats all its parent columns.
' lineToStringWithLimimiter then pads short rows with empty fields and appends date and time
' columns from creation_time, which Export must set before it writes any row.
Imports System.IO
Imports System.Text

Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Sorting


''' <summary>
''' The base class supplies the ring list, file name, delimiter and stope name used here; this class
''' adds the blast list, the angle converter and the row layout.
''' </summary>
Public Class ExportStopeToCSV
    Inherits ExportStopeDataBaseClass

    ''' <summary>
    ''' Set once per Export call and read by lineToStringWithLimimiter, so every row of one file
    ''' carries the same date and time.
    ''' </summary>
    Private creation_time As DateTime
    ''' <summary>
    ''' ConvertToBase on this converter is applied to the ring dump angle and to each hole's
    ''' rotation and tilt angles before they are written.
    ''' </summary>
    Private radian_to_degree_converter As AngleConventionConverter
    Public Sub New(item As IExportable, stope_name As String, file_name As String, delimiter As Char, blasts As ObservableCollectionWithElementPropertyChanged(Of Blast))
        MyBase.New(item, stope_name, file_name, delimiter)
        ' May be Nothing; GetChargeTableRow then falls back to each charge's own BlastId.
        Me.BlastList = blasts
        radian_to_degree_converter = New AngleConventionConverter(AngleConvention.Unit.RadianMathematicPositive_x0z_zAxis, AngleConvention.Unit.DegreeMathematicPositive_x0z_zAxis)
    End Sub

    ''' <summary>
    ''' Only GetChargeTableRow reads this, to find which blast holds a charge.
    ''' </summary>
    Private Property BlastList As ObservableCollectionWithElementPropertyChanged(Of Blast)

    Public Overrides Sub Export(is_metric As Boolean)
        ' With no rings the method returns before opening the stream, so no file is created or
        ' truncated.
        If Me._rings Is Nothing OrElse Me._rings.Count = 0 Then
            Exit Sub
        End If

        Using fsCSV = New IO.FileStream(_file_name, FileMode.Create, FileAccess.Write)
            Using sw = New StreamWriter(fsCSV)

                With sw
                    ' FileMode.Create has already emptied the file, so seeking to the end leaves
                    ' the position at zero.
                    .BaseStream.Seek(0, SeekOrigin.End)
                    ' This must run before the first data row, because the padding helper appends
                    ' this value to every row.
                    creation_time = (System.DateTime.Now).ToLocalTime()
                    .WriteLine(String.Format(My.Resources.UI_Strings.str_Generated_by_Aegis, creation_time))
                    Dim element_list As New List(Of String)(New String() {"StopeName",
                                                                          "RingName",
                                                                          "RingAzimuth",
                                                                          "RingDumpAngle",
                                                                          "RingPivotPoint",
                                                                          "RingNormal",
                                                                          "HoleName",
                                                                          "HoleDiameterMm",
                                                                          "HoleLengthM",
                                                                          "HoleAzimuth",
                                                                          "HoleDipAngle",
                                                                          "HoleDirection",
                                                                          "HoleCollar",
                                                                          "HoleCollarX",
                                                                          "HoleCollarY",
                                                                          "HoleCollarZ",
                                                                          "HoleToe",
                                                                          "HoleToeX",
                                                                          "HoleToeY",
                                                                          "HoleToeZ",
                                                                          "HoleCollarsOnRing",
                                                                          "HoleDrillName",
                                                                          "HoleDrillRodNumber",
                                                                          "HoleDrillToCollarHeight",
                                                                          "FromCharge",
                                                                          "ToCharge",
                                                                          "BlastId",
                                                                          "ExplosiveName",
                                                                          "ExplosiveCollar",
                                                                          "ExplosiveToe",
                                                                          "ExplosiveLength",
                                                                          "ExplosiveMass",
                                                                          "PrimerName",
                                                                          "PrimersPerMass",
                                                                          "PrimerDistanceToCollar",
                                                                          "DetonatorName",
                                                                          "DetonatorsPerPrime",
                                                                          "PrimeTime",
                                                                          "DelayNumber",
                                                                          "Date",
                                                                          "Time"})
                    ' The padding helper needs this count (41) to pad every row out to the header
                    ' width.
                    Dim number_of_cols = element_list.Count
                    Dim heading = String.Join(_delimiter, element_list)
                    .WriteLine(heading)

                    Dim dicOrderedRings As New List(Of RingMarker)
                    For Each r In Me._rings
                        dicOrderedRings.Add(New RingMarker(r, 5.0))
                    Next

                    ' Natural ordering compares digit runs as numbers, so a ring named R2 comes
                    ' before R10.
                    dicOrderedRings.Sort(New RingMarker.NaturalSortComparer(TableSortOptions.RingSortOrderOptions.RingNameNaturalSort, True))

                    For Each ring In dicOrderedRings

                        Dim ordered_holes As New List(Of Hole)
                        ordered_holes.AddRange(ring.Ring.Ring.Holes)
                        ' Holes are copied into a new list before sorting, so the ring's own hole
                        ' collection keeps its order.
                        ordered_holes.Sort(New HoleNameNaturalSortComparer(True))
                        For Each drill_hole In ordered_holes

                            ' Row order is the hole row, then for each charge its charge row, then
                            ' for each priming point a prime row followed by a detonator row.
                            .WriteLine(lineToStringWithLimimiter(GetHoleTableRow(ring, drill_hole), number_of_cols))
                            For Each hole_charge In drill_hole.Charges
                                .WriteLine(lineToStringWithLimimiter(GetChargeTableRow(ring, drill_hole, hole_charge), number_of_cols))
                                For Each prime In hole_charge.primingPoints
                                    ' The prime row fills the primer columns and leaves the
                                    ' detonator columns empty; the next row fills the detonator
                                    ' columns and writes N/A in the primer columns.
                                    .WriteLine(lineToStringWithLimimiter(GetPrimeTableRow(ring, drill_hole, hole_charge, prime), number_of_cols))
                                    .WriteLine(lineToStringWithLimimiter(GetDetonatorTableRow(ring, drill_hole, hole_charge, prime), number_of_cols))
                                Next
                            Next

                        Next

                    Next
                End With
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Builds the six ring columns. A point becomes three values with three decimals, separated by
    ''' four and then two spaces, so (1.5, 2, -3.25) gives "1.500    2.000  -3.250".
    ''' </summary>
    Public Function GetRingTableRow(ring As RingMarker) As String
        Return String.Join(_delimiter, StopeName, ring.RingName, ring.RingAzimuth,
                           radian_to_degree_converter.ConvertToBase(ring.Ring.Dump),
                           String.Format("{0:0.000}    {1:0.000}  {2:0.000}",
                                         ring.Ring.ReferencePoint.x,
                                         ring.Ring.ReferencePoint.y,
                                         ring.Ring.ReferencePoint.z),
                           String.Format("{0:0.000}    {1:0.000}  {2:0.000}",
                                         ring.RingNormal.x,
                                         ring.RingNormal.y,
                                         ring.RingNormal.z)
                           )
    End Function

    ''' <summary>
    ''' Appends 18 hole fields to the six ring fields, giving 24. The field under HoleDirection
    ''' holds the pivot point from getPivotPoint, and the one under HoleDrillRodNumber holds the rod
    ''' count.
    ''' </summary>
    Public Function GetHoleTableRow(ring As RingMarker, hole As Hole) As String
        Dim drill_to_pivot_point_vector = getPivotPoint(hole, ring.Ring)
        Dim fmt As String = "{0:0.000}    {1:0.000}  {2:0.000}"
        Dim v_x_str As String = String.Empty

        ' A missing pivot point gives an empty field instead of leaving out a column, so later
        ' columns stay aligned.
        If Not drill_to_pivot_point_vector Is Nothing Then
            v_x_str = String.Format(fmt, drill_to_pivot_point_vector.x, drill_to_pivot_point_vector.y, drill_to_pivot_point_vector.z)
        End If
        Dim v_x_c As String = If(Not hole.Collar Is Nothing, String.Format("{0:0.000}    {1:0.000}  {2:0.000}", hole.Collar.x, hole.Collar.y, hole.Collar.z), String.Empty)
        Dim v_x_toe As String = If(Not hole.Toe Is Nothing, String.Format("{0:0.000}    {1:0.000}  {2:0.000}", hole.Toe.x, hole.Toe.y, hole.Toe.z), String.Empty)
        Dim holes_on_ring As String = String.Empty
        Dim drill_name As Object = String.Empty
        Dim drill_height As Object = String.Empty

        ' Without a ring set or drill, the drill name, rod count and height stay empty strings but
        ' still take up their columns.
        If Not ring.Ring.RingSet Is Nothing AndAlso Not ring.Ring.RingSet.Drill Is Nothing Then
            drill_name = ring.Ring.RingSet.Drill.Name
            drill_height = ring.Ring.RingSet.Drill.PivotPointHeight
            ' Rounds up to whole rods: a 12.5 hole length with 1.8 rods gives 6.94, which is
            ' written as 7.
            Dim holes_on_ring_d As Double = Math.Ceiling(hole.length / ring.Ring.RingSet.Drill.RodLength)
            holes_on_ring = holes_on_ring_d.ToString()
        End If

        ' CObj gives both branches of each If the common type Object, so a missing collar or toe
        ' writes an empty field where a number would go.
        Return String.Join(_delimiter, GetRingTableRow(ring), String.Join(_delimiter, hole.Id, hole.Radius * 2, hole.length,
                   radian_to_degree_converter.ConvertToBase(hole.CalculateRotationAngle()),
                   radian_to_degree_converter.ConvertToBase(hole.CalculateTiltAngle()),
                   v_x_str, v_x_c, If(hole.Collar Is Nothing, String.Empty, CObj(hole.Collar.x)), If(hole.Collar Is Nothing, String.Empty, CObj(hole.Collar.y)), If(hole.Collar Is Nothing, String.Empty, CObj(hole.Collar.z)),
                   v_x_toe, If(hole.Toe Is Nothing, String.Empty, CObj(hole.Toe.x)), If(hole.Toe Is Nothing, String.Empty, CObj(hole.Toe.y)), If(hole.Toe Is Nothing, String.Empty, CObj(hole.Toe.z)), GetHoleCollarsOnRing(hole),
                   drill_name,
                   holes_on_ring,
                   drill_height)) 'Will not work with LHD yet.
    End Function


    ''' <summary>
    ''' Puts every point of the hole's polyline into a single field, each formatted the same way as
    ''' the other point fields.
    ''' </summary>
    Private Function GetHoleCollarsOnRing(drill_hole As Hole) As String
        Dim results As New List(Of String)

        For Each polyline_point In drill_hole.Polyline.Points
            results.Add(String.Format("{0:0.000}    {1:0.000}  {2:0.000}", polyline_point.x, polyline_point.y, polyline_point.z))
        Next
        ' The points are joined with a two-character separator built from character codes, not
        ' with the row delimiter.
        Return String.Join(Chr(42) & Chr(43), results)
    End Function

    ''' <summary>
    ''' Returns Nothing when either argument is Nothing, and GetHoleTableRow then writes an empty
    ''' field.
    ''' </summary>
    Private Function getPivotPoint(drill_hole As Hole, ring_entity As RingEntity) As Point3
        If drill_hole Is Nothing Then Return Nothing
        If ring_entity Is Nothing Then Return Nothing
        Return RingEntityAccessors.FindPivot(ring_entity, drill_hole)
    End Function


    ''' <summary>
    ''' Finds where the plane through the collar, normal to the ring plane, meets the ring set's
    ''' reference line. It returns the collar in a frame with its origin at that point, or the
    ''' origin point when there is no collar or no intersection.
    ''' </summary>
    Private Function getPivotToCollarTranslation(drill_hole As Hole, ring_entity As RingEntity) As Point3
        Dim aa = drill_hole.Collar
        If aa Is Nothing Then
            Return New Point3(0, 0, 0)
        End If

        Dim bb = ring_entity.getPlane()
        Dim p = New Plane3(aa, bb.normal)
        Dim pnt = Intersections.ContinuousIntersectionPointFromPiecewiseLinearPath3Plane3(ring_entity.RingSet.ReferenceLine, p)
        If pnt Is Nothing Then
            Return New Point3(0, 0, 0)
        Else
            ' Up crossed with the ring normal gives a horizontal axis lying in the ring plane, and
            ' normal crossed with that axis gives the in-plane second axis.
            Dim x_vect = Vector3.Up.crossProduct(bb.normal).norm
            Dim y_vect = bb.normal.crossProduct(x_vect).norm
            Dim x_z_ring_ref_frame = New CoordinatePlane3(pnt, x_vect, y_vect)
            Return aa.transform(x_z_ring_ref_frame.getXZTransform())
        End If
    End Function


    ''' <summary>
    ''' Follows the same steps as getPivotToCollarTranslation, but cuts the reference line with a
    ''' plane through the hole's pivot point and transforms that pivot instead of the collar.
    ''' </summary>
    Private Function getPivotToCollarTranslationByTiltLines(drill_hole As Hole, ring_entity As RingEntity) As Point3
        Dim pivot_pnt = RingEntityAccessors.FindPivot(ring_entity, drill_hole)
        If pivot_pnt Is Nothing Then
            Return New Point3(0, 0, 0)
        Else
            Dim bb = ring_entity.getPlane()
            Dim p = New Plane3(pivot_pnt, bb.normal)
            Dim pnt = Intersections.ContinuousIntersectionPointFromPiecewiseLinearPath3Plane3(ring_entity.RingSet.ReferenceLine, p)
            If pnt Is Nothing Then
                Return New Point3(0, 0, 0)
            Else
                Dim x_vect = Vector3.Up.crossProduct(bb.normal).norm
                Dim y_vect = bb.normal.crossProduct(x_vect).norm
                Dim x_z_ring_ref_frame = New CoordinatePlane3(pnt, x_vect, y_vect)
                Return pivot_pnt.transform(x_z_ring_ref_frame.getXZTransform())
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds eight charge fields to the 24 hole fields, giving 32. The blast id comes from the first
    ''' blast in BlastList whose Charges contains this charge.
    ''' </summary>
    Private Function GetChargeTableRow(ring_marker As RingMarker, drill_hole As Hole, hole_charge As Charge) As String
        Dim blastId As String = String.Empty
        Dim hole_blast_id As Integer

        ' With an empty or missing BlastList, the charge's own integer BlastId is written
        ' directly.
        If Not BlastList Is Nothing AndAlso BlastList.Count > 0 Then
            For Each stope_blast In BlastList
                If stope_blast.Charges IsNot Nothing AndAlso stope_blast.Charges.Count > 0 Then
                    If stope_blast.Charges.Contains(hole_charge) Then
                        blastId = stope_blast.Id
                        Exit For
                    End If
                End If
            Next

            If blastId.Equals(String.Empty) Then 'No blast contains the charge, so use the charge's own blast id
                hole_blast_id = hole_charge.BlastId
                blastId = hole_blast_id.ToString()
            End If
        Else
            hole_blast_id = hole_charge.BlastId
            blastId = hole_blast_id.ToString()
        End If
        ' Charge collar and toe are dereferenced without a Nothing check, unlike the hole collar
        ' and toe.
        Return String.Join(_delimiter, GetHoleTableRow(ring_marker, drill_hole),
                           String.Join(_delimiter, hole_charge.From, hole_charge.To, blastId,
                                       hole_charge.Explosive.Name, String.Format("{0:0.000}    {1:0.000}  {2:0.000}", hole_charge.collar.x, hole_charge.collar.y, hole_charge.collar.z),
                                       String.Format("{0:0.000}    {1:0.000}  {2:0.000}", hole_charge.toe.x, hole_charge.toe.y, hole_charge.toe.z), hole_charge.length,
                                       hole_charge.mass)
                          )
    End Function


    ''' <summary>
    ''' Adds three primer fields to the 32 charge fields, giving 35 fields before padding.
    ''' </summary>
    Private Function GetPrimeTableRow(ring_marker As RingMarker, drill_hole As Hole, hole_charge As Charge, priming_point As PrimingPoint) As String
        Return String.Join(_delimiter, GetChargeTableRow(ring_marker, drill_hole, hole_charge),
                           String.Join(_delimiter, priming_point.Primer.Name, priming_point.NumberOfPrimers, priming_point.distanceToCollar))
    End Function

    ''' <summary>
    ''' Writes three N/A primer fields and four detonator fields after the charge fields, giving 39,
    ''' so no padding is needed before the date and time.
    ''' </summary>
    Private Function GetDetonatorTableRow(ring_marker As RingMarker, drill_hole As Hole, hole_charge As Charge, priming_point As PrimingPoint) As String
        ' A NaN prime time is written as N/A. GetDelayNumber also receives NaN and then returns
        ' N/A.
        Dim prime_time = If(Double.IsNaN(priming_point.PrimeTime), "N/A", priming_point.PrimeTime.ToString())
        Return String.Join(_delimiter, GetChargeTableRow(ring_marker, drill_hole, hole_charge),
                           String.Join(_delimiter, "N/A", "N/A", "N/A",
                                       priming_point.Detonator.Name, priming_point.NumberOfDetonators, prime_time, GetDelayNumber(priming_point.Detonator, priming_point.PrimeTime))
                          )
    End Function

    ''' <summary>
    ''' Returns the delay number of the first pyrotechnic delay entry whose DelayTime equals the
    ''' prime time times 1000, rounded by CInt. Non-pyrotechnic detonators, NaN times and unmatched
    ''' times give N/A.
    ''' </summary>
    Private Function GetDelayNumber(hole_detonator As Detonator, prime_time As Double) As String
        Dim delay_number_str As String

        If hole_detonator.IsPyrotechnic AndAlso Not Double.IsNaN(prime_time) Then
            For Each entry In hole_detonator.PyrotechnicDelays
                ' For example, a prime time of 0.025 gives 25.000000000000004, which CInt rounds
                ' to 25, so floating-point noise does not block an exact match.
                If entry.DelayTime = CInt(prime_time * 1000) Then
                    delay_number_str = entry.DelayNumber.ToString()
                    Return delay_number_str
                End If
            Next
            delay_number_str = "N/A"
        Else
            delay_number_str = "N/A"
        End If
        Return delay_number_str

    End Function

    ''' <summary>
    ''' Counts the fields already in the row, adds empty fields up to t minus 2, then appends the
    ''' date and time. A hole row of 24 fields gets 41 - 24 - 2 = 15 delimiters, which brings it to
    ''' 39 fields before the date and time make 41.
    ''' </summary>
    Private Function lineToStringWithLimimiter(fullStr As String, t As Integer) As String
        ' Splitting on the delimiter gives the field count, not the delimiter count. A field that
        ' itself contains the delimiter character would be counted more than once.
        Dim count_delims = fullStr.Split(_delimiter).Count()
        Dim limiters_to_insert = t - count_delims - 2
        Dim output As New StringBuilder()
        output.Append(fullStr)
        ' A count of zero or less skips the loop, so rows that are already full get no extra
        ' fields.
        For i = limiters_to_insert To 1 Step -1
            output.Append(String.Format("{0}", _delimiter))
        Next
        ' The "g" format writes the culture's short date and short time. The next field repeats
        ' the time with seconds in twelve-hour form.
        output.Append(String.Format("{0}{1}", _delimiter, creation_time.ToString("g")))
        output.Append(String.Format("{0}{1}", _delimiter, creation_time.ToString("hh:mm:ss tt")))

        Return output.ToString()
    End Function

End Class
