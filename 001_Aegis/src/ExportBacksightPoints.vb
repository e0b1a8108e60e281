' Writes three points for every blast hole in a list of rings or ring sets: the toe, the collar
' and a backsight point from the inherited GetBacksightPoint. They go out either as delimited text
' lines or as attributed points through a Datamine point writer. Both classes merge the ring sets'
' rings into one list and walk each ring's main holes and slot holes. A hole whose backsight point
' comes back as Nothing is skipped whole. Export returns the number of skipped holes, or 0 when
' neither rings nor ring sets were supplied. Coordinates go out unchanged when is_metric is True
' and in feet otherwise.
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports calmeZo.Utilities.Strings
Imports Aegis.Extensions
''' <summary>
''' Text export: a header line, then one line per point with coordinates and quoted scenario, ring
''' set, ring and hole identifiers.
''' </summary>
Public Class ExportBacksightPointsToCSV
    Inherits ExportBacksightPointsBaseClass

    ''' <summary>
    ''' Separator placed between fields and passed to WrapInQuotes, so quoting follows the same
    ''' delimiter; defaults to a semicolon.
    ''' </summary>
    Dim _delimiter As String
    Public Sub New(item As List(Of RingEntity), filename As String, Optional stream As IO.Stream = Nothing, Optional delimiter As String = ";")
        MyBase.New(item, filename, stream)
        _delimiter = delimiter
    End Sub
    Public Sub New(item As List(Of RingSet), filename As String, Optional stream As IO.Stream = Nothing, Optional delimiter As String = ";")
        MyBase.New(item, filename, stream)
        _delimiter = delimiter
    End Sub
    ''' <summary>
    ''' Writes to the stream given at construction if there is one, otherwise to the named file. The
    ''' return value is how many holes were skipped for lack of a backsight point.
    ''' </summary>
    Public Overrides Function Export(ByVal is_metric As Boolean) As Integer
        If _Rings IsNot Nothing OrElse _RingSets IsNot Nothing Then
            ' FileMode.Create truncates an existing file, so each call to Export on a file path
            ' replaces its contents.
            If _stream Is Nothing Then
                Using stream_1 As New IO.FileStream(_filename, IO.FileMode.Create, IO.FileAccess.Write)
                    Return _Export(stream_1, is_metric)
                End Using
            Else
                Return _Export(_stream, is_metric)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Both Export paths share this writer. Disposing the StreamWriter at the end also closes
    ''' stream_0, so a caller's stream is closed after export.
    ''' </summary>
    Private Function _Export(stream_0 As IO.Stream, is_metric As Boolean) As Integer
        Dim count = 0
        Using stream As New IO.StreamWriter(stream_0)
            ' Seeking to the end makes the header and rows follow anything already in a supplied
            ' stream rather than overwrite it.
            stream.BaseStream.Seek(0, IO.SeekOrigin.End)
            stream.WriteLine(String.Format(k.agb.awqd(29720), _delimiter))
            ' When a ring list was supplied, ring-set rings are appended to that same list object,
            ' not to a copy.
            Dim rings = If(_Rings IsNot Nothing, _Rings, New List(Of RingEntity)) ' slot and rings

            If _RingSets IsNot Nothing Then
                For Each ring_set In _RingSets
                    ' If RingEntities is Nothing, the null-conditional Count yields Nothing and
                    ' the comparison is not True, so that set is skipped as if it were empty.
                    If ring_set.RingEntities?.Count <> 0 Then
                        rings.AddRange(ring_set.RingEntities)
                    End If
                Next
            End If

            For Each ring_entity In rings
                ' A ring with no ring set, or a ring set with no scenario, gets an empty field so
                ' every line keeps the same number of columns.
                Dim scenario_id = If(ring_entity.RingSet?.Scenario IsNot Nothing, ring_entity.RingSet.Scenario.ID.WrapInQuotes(_delimiter), String.Empty)
                Dim ringset_id = If(ring_entity.RingSet IsNot Nothing, ring_entity.RingSet.ID.WrapInQuotes(_delimiter), String.Empty)
                Dim ring_id = ring_entity.Id.WrapInQuotes(_delimiter)
                ' Rings with no main holes write nothing. Because the slot loop sits inside the
                ' Else, their slot holes are not exported either.
                If ring_entity?.Ring?.Holes Is Nothing OrElse ring_entity.Ring.Holes.Count = 0 Then

                Else

                    For Each hole_item As Hole In ring_entity.Ring.Holes
                        ' A False result means the hole had no backsight point. Nothing was
                        ' written for it, and it adds one to the returned count.
                        If _writeHole(stream, hole_item, ring_entity, scenario_id, ringset_id, ring_id, is_metric) Then

                        Else
                            count += 1
                        End If
                    Next

                    If ring_entity.Ring.Slot?.Holes IsNot Nothing Then
                        For Each hole_item As Hole In ring_entity.Ring.Slot.Holes
                            If _writeHole(stream, hole_item, ring_entity, scenario_id, ringset_id, ring_id, is_metric) Then

                            Else
                                count += 1
                            End If
                        Next
                    End If


                End If
            Next
            stream.Flush()
        End Using

        Return count
    End Function

    ''' <summary>
    ''' Writes the toe, collar and backsight lines in that fixed order. A hole therefore produces
    ''' either all three lines or none. Returns False only when no backsight point exists.
    ''' </summary>
    Private Function _writeHole(stream As IO.StreamWriter, hole_item As Hole, ring_entity As RingEntity, scenario_id As String, ringset_id As String, ring_id As String, is_metric As Boolean) As Boolean

        Dim return_backsight As Boolean = True
        Dim hole_id = hole_item.Id
        Dim backsight_point As Point3

        ' GetBacksightPoint is called before any line is written, so a hole without a backsight
        ' point leaves no partial rows.
        backsight_point = GetBacksightPoint(hole_item, ring_entity)
        If backsight_point Is Nothing Then
            Return False
        End If


        ' Each line's point-type label comes from its own string lookup, so the three rows of a
        ' hole differ only in coordinates and that label.
        _writeLine(stream, hole_item.Toe.x, hole_item.Toe.y, hole_item.Toe.z, scenario_id, ringset_id, ring_id, hole_id, k.agb.awqd(29724), is_metric)
        _writeLine(stream, hole_item.Collar.x, hole_item.Collar.y, hole_item.Collar.z, scenario_id, ringset_id, ring_id, hole_id, k.agb.awqd(29728), is_metric)
        _writeLine(stream, backsight_point.x, backsight_point.y, backsight_point.z, scenario_id, ringset_id, ring_id, hole_id, k.agb.awqd(29732), is_metric)

        Return return_backsight
    End Function

    ''' <summary>
    ''' Formats one output line. Coordinates are converted per call, so each point is handled
    ''' independently of the others.
    ''' </summary>
    Private Sub _writeLine(stream As IO.StreamWriter, x As Double, y As Double, z As Double, scenario_id As String, ringset_id As String, ring_id As String, hole_id As String, point_type As String, is_metric As Boolean)

        'To maintain consistency with the dll version of Export, we need to convert values to the correct 
        'measurement units before exporting them to the CSV.

        Dim format = k.agb.awqd(29736)
        Dim length_converter = New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)

        ' Conversion happens only for non-metric output. Metric output writes the stored
        ' coordinates untouched.
        If Not is_metric Then
            x = length_converter.ConvertFromBase(x)
            y = length_converter.ConvertFromBase(y)
            z = length_converter.ConvertFromBase(z)
        End If

        Dim x_str = x.ToString().WrapInQuotes(_delimiter)
        Dim y_str = y.ToString().WrapInQuotes(_delimiter)
        Dim z_str = z.ToString().WrapInQuotes(_delimiter)

        ' Arguments go to the format string by position, with the delimiter at index 1, so the
        ' column layout is set entirely by that format string.
        stream.WriteLine(String.Format(format, x, _delimiter, y, z, scenario_id, ringset_id, ring_id, hole_id, point_type))
    End Sub

End Class

''' <summary>
''' Datamine export: each point carries STOPE, RING, HOLE and POINT text attributes. The writer
''' receives the widest value of each attribute as its field width.
''' </summary>
Public Class ExportBacksightPointsToDM
    Inherits ExportBacksightPointsBaseClass

    ''' <summary>
    ''' Attribute keys shared between building the point dictionaries and computing the field
    ''' widths, so both must use these same constants.
    ''' </summary>
    Private Const CATEGORY_STOPE = "STOPE"
    Private Const CATEGORY_RING = "RING"
    Private Const CATEGORY_HOLE = "HOLE"
    Private Const CATEGORY_POINT = "POINT"
    Private Const TYPE_TOE = "Toe"
    Private Const TYPE_COLLAR = "Collar"
    Private Const TYPE_BACKSIGHT = "Backsight"
    Public Sub New(item As List(Of RingEntity), filename As String, Optional stream As IO.Stream = Nothing)
        MyBase.New(item, filename, stream)
    End Sub
    Public Sub New(item As List(Of RingSet), filename As String, Optional stream As IO.Stream = Nothing)
        MyBase.New(item, filename, stream)
    End Sub

    ''' <summary>
    ''' Collects all points first, then sizes the attribute fields and writes once. Returns the
    ''' skipped-hole count, or 0 when no input lists were given.
    ''' </summary>
    Public Overrides Function Export(ByVal is_metric As Boolean) As Integer
        If _Rings IsNot Nothing OrElse _RingSets IsNot Nothing Then
            Dim tuple_stope As Integer = 0
            Dim tuple_ring As Integer = 0
            Dim tuple_hole As Integer = 0
            Dim tuple_type As Integer = 0
            Dim result As Tuple(Of List(Of Tuple(Of Point3, Dictionary(Of String, String))), Integer)
            Dim resultPoints As List(Of Tuple(Of Point3, Dictionary(Of String, String)))
            Dim rings = If(_Rings IsNot Nothing, _Rings, New List(Of RingEntity)) ' slot and rings

            If _RingSets IsNot Nothing Then
                For Each ring_set In _RingSets
                    If ring_set.RingEntities?.Count <> 0 Then
                        rings.AddRange(ring_set.RingEntities)
                    End If
                Next
            End If
            result = _pointsExtraction(rings)
            resultPoints = result.Item1
            ' Field widths are the longest value seen per attribute. For example, ring IDs "R1"
            ' and "R12" give a RING width of 3. A key absent from every point leaves its width at
            ' 0.
            For Each point_item In resultPoints
                If point_item.Item2.ContainsKey(CATEGORY_STOPE) Then tuple_stope = Math.Max(tuple_stope, point_item.Item2.Item(CATEGORY_STOPE).Length)
                If point_item.Item2.ContainsKey(CATEGORY_RING) Then tuple_ring = Math.Max(tuple_ring, point_item.Item2.Item(CATEGORY_RING).Length)
                If point_item.Item2.ContainsKey(CATEGORY_HOLE) Then tuple_hole = Math.Max(tuple_hole, point_item.Item2.Item(CATEGORY_HOLE).Length)
                If point_item.Item2.ContainsKey(CATEGORY_POINT) Then tuple_type = Math.Max(tuple_type, point_item.Item2.Item(CATEGORY_POINT).Length)
            Next
            Dim tuple_length_dict As New Dictionary(Of String, Integer) From {
                                                                         {CATEGORY_STOPE, tuple_stope},
                                                                         {CATEGORY_RING, tuple_ring},
                                                                         {CATEGORY_HOLE, tuple_hole},
                                                                         {CATEGORY_POINT, tuple_type}
                                                                     }

            ' Metric output uses a factor of 1.0. Otherwise the writer gets the meters-to-feet
            ' factor, so coordinates are scaled at write time rather than in the point list.
            Dim distance_factor = If(is_metric, 1.0, Length.Convert(1.0, Length.Unit.Meters, Length.Unit.Feet))
            ' A supplied stream takes precedence over the file name, just as in the text export.
            If _stream IsNot Nothing Then
                Call New DataminePointWithAttributesWriter(_stream, resultPoints, tuple_length_dict, distance_factor).write()
            Else
                Call New DataminePointWithAttributesWriter(_filename, resultPoints, tuple_length_dict, distance_factor).write()
            End If

            Return result.Item2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Produces the point list and the count of skipped holes together. Unlike the text export,
    ''' slot holes are visited even when a ring has no main holes.
    ''' </summary>
    Private Function _pointsExtraction(ring_list As List(Of RingEntity)) As Tuple(Of List(Of Tuple(Of Point3, Dictionary(Of String, String))), Integer)
        Dim count As Integer = 0
        Dim points As New List(Of Tuple(Of Point3, Dictionary(Of String, String)))

        For Each ring_entity In ring_list
            ' The null-conditional chain skips a Nothing ring entity, a ring without a Ring, or a
            ' Ring without holes.
            If ring_entity?.Ring?.Holes IsNot Nothing Then
                For Each hole_item As Hole In ring_entity.Ring.Holes
                    If _writeHole(points, hole_item, ring_entity) = False Then
                        count += 1
                    End If
                Next
            End If
            If ring_entity.Ring?.Slot?.Holes IsNot Nothing Then
                For Each hole_item As Hole In ring_entity.Ring.Slot.Holes
                    If _writeHole(points, hole_item, ring_entity) = False Then
                        count += 1
                    End If
                Next
            End If
        Next

        Return New Tuple(Of List(Of Tuple(Of Point3, Dictionary(Of String, String))), Integer)(points, count)
    End Function

    ''' <summary>
    ''' Appends three points for the hole (toe, collar, backsight) or none when no backsight point
    ''' exists, and returns False in that case.
    ''' </summary>
    Private Function _writeHole(ByRef points As List(Of Tuple(Of Point3, Dictionary(Of String, String))), hole_item As Hole, ring_entity As RingEntity) As Boolean
        Dim return_backsight As Boolean = True
        Dim backsight_point As Point3
        Dim toe_point As Point3
        Dim collar_point As Point3
        Dim attributes As Dictionary(Of String, String)

        backsight_point = GetBacksightPoint(hole_item, ring_entity)
        If backsight_point Is Nothing Then
            Return False
        End If
        toe_point = hole_item.Toe
        ' Each point gets its own dictionary, so changing one point's attributes cannot affect
        ' another point. The STOPE value is the ring set's ID.
        attributes = New Dictionary(Of String, String) From {
                                                            {CATEGORY_STOPE, ring_entity.RingSet.ID},
                                                            {CATEGORY_RING, ring_entity.Id},
                                                            {CATEGORY_HOLE, hole_item.Id},
                                                            {CATEGORY_POINT, TYPE_TOE}
                                                         }
        points.Add(New Tuple(Of Point3, Dictionary(Of String, String))(toe_point, attributes))
        collar_point = hole_item.Collar
        attributes = New Dictionary(Of String, String) From {
                                                            {CATEGORY_STOPE, ring_entity.RingSet.ID},
                                                            {CATEGORY_RING, ring_entity.Id},
                                                            {CATEGORY_HOLE, hole_item.Id},
                                                            {CATEGORY_POINT, TYPE_COLLAR}
                                                         }
        points.Add(New Tuple(Of Point3, Dictionary(Of String, String))(collar_point, attributes))
        ' Backsight is added last, keeping the toe, collar, backsight order per hole that the text
        ' export also uses.
        attributes = New Dictionary(Of String, String) From {
                                                            {CATEGORY_STOPE, ring_entity.RingSet.ID},
                                                            {CATEGORY_RING, ring_entity.Id},
                                                            {CATEGORY_HOLE, hole_item.Id},
                                                            {CATEGORY_POINT, TYPE_BACKSIGHT}
                                                         }
        points.Add(New Tuple(Of Point3, Dictionary(Of String, String))(backsight_point, attributes))

        Return return_backsight

    End Function

End Class
