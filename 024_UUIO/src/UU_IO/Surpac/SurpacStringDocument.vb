' Builds a text document of point records: each point is scaled by ScaleFactor, rounded by Rounder
' and given a list of D values, made by replacing placeholder tokens in a template with data for
' that point. AddPoint, AddLine and AddCustomLine each take a running number from the shared
' _pointNumber counter and ask a DValueBuilder to fill the template. They wrap the result in a
' SurpacStringRecord, append it to _records and close the group with a null record. ToString
' writes the name line, every non-null record and a closing record, one per line. Each line uses a
' new builder, so cumulative distance and the token table restart for every line.
Imports System.Globalization
Imports UUBase.Common.Math.Geometry

Namespace UU_IO.Surpac
    Partial Public Class SurpacStringDocument

        Private Const FILE_END_RECORD As String = "0, 0.000, 0.000, 0.000, 0.000, 0.000, 0.000"

        Private _fileHeader As String
        ''' <summary>
        ''' Starts with the header record from the constructor and keeps the order of the add calls.
        ''' It may hold Nothing entries, which ToString skips.
        ''' </summary>
        Private _records As List(Of SurpacStringRecord)
        ''' <summary>
        ''' Starts at zero and is never reset; it counts every record built across all add calls,
        ''' including a null point passed to the first AddPoint overload, but not null points
        ''' skipped by AddLine.
        ''' </summary>
        Private _pointNumber As Integer

        ''' <summary>
        ''' Scaling factor to be applied to all points.
        ''' </summary>
        Public Property ScaleFactor As Double

        ''' <summary>
        ''' If defined this object determines how the points are rounded when saved to file.
        ''' </summary>
        Public Property Rounder As UUBase.Common.Math.Rounding

        ''' <summary>
        ''' A document of no strings yet, at scale 1, its points rounded to the nearest
        ''' thousandth; its first line is the name given.
        ''' </summary>
        Public Sub New(file_name As String)
            Me.ScaleFactor = 1
            Me.Rounder = UUBase.Common.Math.Rounding.GetRoundingToNearestThousandth()
            _fileHeader = file_name
            _records = New List(Of SurpacStringRecord) From {CreateHeader()}
        End Sub

        ''' <summary>
        ''' A record at the origin with string number 0 and three identical one-character D values;
        ''' the constructor puts it first, so it is written directly after the name line.
        ''' </summary>
        Private Function CreateHeader() As SurpacStringRecord
            Dim headerD = New List(Of String)
            headerD.Add(ChrW(60).ToString)
            headerD.Add(ChrW(60).ToString)
            headerD.Add(ChrW(60).ToString)
            Return New SurpacStringRecord(0, 0, 0, 0, headerD)
        End Function

        Private Function CreateFileInfoDValue(file_name As String) As String
            Return String.Format(ChrW(969), file_name, DateTime.UtcNow.ToString(ChrW(930), CultureInfo.InvariantCulture))
        End Function

        ''' <summary>
        ''' Builds a record without storing it, yet still uses up a point number. The builder is new
        ''' and gets index 1, no previous point and a point count of -1, so distance, azimuth and
        ''' line-position tokens are not filled and any template entry naming them stays as written.
        ''' It returns Nothing for a null point and the record has no D values when the template
        ''' list is empty.
        ''' </summary>
        Public Function CreateStringRecordFromPoint(point As Point3,
                                                    options As SurpacStringRecordOption,
                                                    stope_name As String,
                                                    ring_name As String,
                                                    hole_number As String,
                                                    hole_diameter As String,
                                                    previous_point As Point3,
                                                    index As Integer,
                                                    reference_point As Point3,
                                                    reference_plane As CoordinatePlane3) As SurpacStringRecord

            Dim str_number As Integer
            Dim dvalue_data As List(Of String)

            str_number = options.StringNumber

            dvalue_data = New SurpacStringDocument.DValueBuilder(Me.ScaleFactor()).BuildDValues(options.DValues, point, 1, Nothing, stope_name, ring_name, hole_number, hole_diameter, _pointNumber, reference_point, reference_plane, -1, String.Empty)

            ' The number is passed to the builder before the increment, so the first record of a
            ' document gets point number 0.
            _pointNumber += 1

            Return CreateNewSurpacString(str_number, point, dvalue_data)
        End Function

        ''' <summary>
        ''' A null point produces no record and no terminator, but its point number is still used
        ''' up.
        ''' </summary>
        Public Sub AddPoint(point As Point3, options As SurpacStringRecordOption)
            Dim str_number As Integer
            Dim rec As SurpacStringRecord

            str_number = options.StringNumber

            Dim dvalue_data As List(Of String) = New SurpacStringDocument.DValueBuilder(ScaleFactor()).BuildDValues(options.DValues, point, 1, Nothing, String.Empty, String.Empty, String.Empty, String.Empty, _pointNumber, Nothing, Nothing, -1, String.Empty)

            _pointNumber += 1
            rec = CreateNewSurpacString(str_number, point, dvalue_data)

            If rec IsNot Nothing Then
                _records.Add(rec)
                _records.Add(SurpacStringRecord.NullRecord())
            End If
        End Sub

        ''' <summary>
        ''' Unlike the overload above, the result and a terminator are appended even when the record
        ''' is Nothing; ToString skips the Nothing, so a null point leaves only a lone terminator.
        ''' </summary>
        Public Sub AddPoint(point As Point3,
                            options As SurpacStringRecordOption,
                            stope_name As String,
                            ring_name As String,
                            hole_number As String,
                            hole_diameter As String)

            Dim rec As SurpacStringRecord
            rec = CreateStringRecordFromPoint(point:=point,
                                              options:=options,
                                              stope_name:=stope_name,
                                              ring_name:=ring_name,
                                              hole_number:=hole_number,
                                              hole_diameter:=hole_diameter,
                                              previous_point:=Nothing,
                                              index:=1,
                                              reference_point:=Nothing,
                                              reference_plane:=Nothing)
            _records.Add(rec)
            _records.Add(SurpacStringRecord.NullRecord())
        End Sub

        Public Sub AddLine(points As IEnumerable(Of Point3),
                           options As SurpacStringRecordOption,
                           stope_name As String,
                           ring_name As String,
                           hole_number As String,
                           hole_diameter As String)
            AddLine(points, options, stope_name, ring_name, hole_number, hole_diameter, String.Empty, Nothing, Nothing)
        End Sub

        Public Sub AddLine(points As IEnumerable(Of Point3),
                           options As SurpacStringRecordOption,
                           stope_name As String,
                           ring_name As String,
                           hole_number As String,
                           hole_diameter As String,
                           reference_point As Point3,
                           reference_plane As CoordinatePlane3)
            AddLine(points, options, stope_name, ring_name, hole_number, hole_diameter, String.Empty, reference_point, reference_plane)
        End Sub

        ''' <summary>
        ''' The sequence is enumerated three times (two counts and the loop), so it must yield the
        ''' same items each time. Index and count ignore null points: for [A, Nothing, B, C] the
        ''' count is 3, A is index 1 (start marker), B is index 2 and C is index 3 (end marker), and
        ''' B's distance is measured from A.
        ''' </summary>
        Public Sub AddLine(points As IEnumerable(Of Point3),
                           options As SurpacStringRecordOption,
                           stope_name As String,
                           ring_name As String,
                           hole_number As String,
                           hole_diameter As String,
                           holeDelays As String,
                           reference_point As Point3,
                           reference_plane As CoordinatePlane3)

            If points IsNot Nothing AndAlso points.Count <> 0 Then
                Dim str_number = options.StringNumber
                ' One builder per line keeps the running total distance and the token table local
                ' to this line.
                Dim record_builder = New SurpacStringDocument.DValueBuilder(ScaleFactor)
                Dim previous_point As Point3 = Nothing
                Dim index = 1
                Dim count = points.Count(Function(p) p IsNot Nothing)
                For Each it In points
                    If it IsNot Nothing Then
                        Dim dvalue_data = record_builder.BuildDValues(options.DValues, it, index, previous_point, stope_name, ring_name, hole_number, hole_diameter, Me._pointNumber, reference_point, reference_plane, count, holeDelays)
                        Me._pointNumber += 1
                        Dim rec = CreateNewSurpacString(str_number, it, dvalue_data)
                        _records.Add(rec)
                        index += 1
                        previous_point = it
                    End If
                Next
                ' Written once after the whole line, and only for a non-empty sequence; a sequence
                ' of only null points still produces a lone terminator.
                _records.Add(SurpacStringRecord.NullRecord)
            End If
        End Sub

        ''' <summary>
        ''' Each element must be non-null because its fields are read directly. Unlike AddLine, the
        ''' count includes every element, the hole number and diameter tokens are empty, and no
        ''' reference point or plane is given.
        ''' </summary>
        Public Sub AddCustomLine(points As IEnumerable(Of CustomLinePoint),
                                 options As SurpacStringRecordOption)

            If points IsNot Nothing AndAlso points.Count <> 0 Then
                Dim str_number = options.StringNumber
                Dim record_builder = New SurpacStringDocument.DValueBuilder(ScaleFactor)
                Dim previous_point As Point3 = Nothing
                Dim index = 1
                Dim count = points.Count
                For Each it In points
                    Dim dvalue_data = record_builder.BuildDValues(options.DValues,
                                                                  it.point, index, previous_point,
                                                                  it.stope, it.ring, String.Empty, String.Empty,
                                                                  Me._pointNumber, Nothing, Nothing, count, String.Empty)
                    Me._pointNumber += 1
                    Dim rec = CreateNewSurpacString(str_number, it.point, dvalue_data)
                    _records.Add(rec)
                    index += 1
                    previous_point = it.point
                Next
                _records.Add(SurpacStringRecord.NullRecord)
            End If
        End Sub

        ''' <summary>
        ''' Scales each coordinate, then rounds it. Example: x = 12.34567 at ScaleFactor 2 gives
        ''' 24.69134, which rounding to the nearest thousandth makes 24.691.
        ''' </summary>
        Private Function CreateNewSurpacString(number As Integer, point As Point3, D_values As List(Of String)) As SurpacStringRecord

            If point Is Nothing Then
                Return Nothing
            Else
                Dim x = Rounder.Round(point.x * ScaleFactor)
                Dim y = Rounder.Round(point.y * ScaleFactor)
                Dim z = Rounder.Round(point.z * ScaleFactor)
                Return New SurpacStringRecord(x, y, z, number, D_values)
            End If
        End Function

        Public Function ConstructDocument() As String
            Return Me.ToString
        End Function

        ''' <summary>
        ''' The first line is the stored name exactly as given; each record follows on its own line,
        ''' and a closing record from EndOfFile comes last.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As Text.StringBuilder

            sb = New Text.StringBuilder

            sb.AppendLine(Me._fileHeader)

            For Each i As SurpacStringRecord In _records
                If i IsNot Nothing Then
                    sb.AppendLine(i.ToString)
                End If
            Next

            sb.AppendLine(SurpacStringRecord.EndOfFile.ToString)

            Return sb.ToString
        End Function

        Private Partial Class DValueBuilder

            ''' <summary>
            ''' Maps single-character tokens to their text for the current point. Entries stay
            ''' between BuildDValues calls on the same builder, so a token set for an earlier point
            ''' keeps its value until it is written again.
            ''' </summary>
            Private _pointDictionary As Dictionary(Of String, String)
            ''' <summary>
            ''' Running sum of scaled segment lengths over every point this builder has seen with a
            ''' previous point.
            ''' </summary>
            Private _total_distance As Double

            ''' <summary>
            ''' The distance scale is the document's ScaleFactor at the time of creation. Values are
            ''' always rounded to the nearest thousandth, whatever the document's Rounder is.
            ''' </summary>
            Public Sub New(distance_scale_factor As Double)
                _pointDictionary = New Dictionary(Of String, String)
                Me.DistanceScaleFactor = distance_scale_factor
                Me.ValueRounder = UUBase.Common.Math.Rounding.GetRoundingToNearestThousandth()
            End Sub

            Public Property ValueRounder() As UUBase.Common.Math.Rounding

            Public Property DistanceScaleFactor() As Double

            ''' <summary>
            ''' Only a whole entry matches: the trimmed text is looked up, so " T " can match token
            ''' T. An entry with no match comes back untrimmed and unchanged, and partial matches
            ''' inside longer text are not replaced.
            ''' </summary>
            Public Function SubstituteValue(value As String) As String
                Dim substituted_value As String
                Dim key As String = value.Trim

                If _pointDictionary.ContainsKey(key) Then
                    substituted_value = _pointDictionary(key)
                Else
                    substituted_value = value
                End If

                Return substituted_value
            End Function

            ''' <summary>
            ''' Returns Nothing for a missing or empty template before touching any state. Otherwise
            ''' it updates the token table for this point and maps each template entry through
            ''' SubstituteValue in order, so the output has as many entries as the template.
            ''' </summary>
            Public Function BuildDValues(A_Values As List(Of String), to_point As Point3, index As Integer, from_point As Point3, stope As String, ring As String, hole_number As String, hole_diameter As String, point_number As Integer, reference_point As Point3, reference_plane As CoordinatePlane3, point_count As Integer, holeDelays As String) As List(Of String)
                Dim displ As Vector3
                Dim d As Double

                If A_Values Is Nothing OrElse A_Values.Count = 0 Then
                    Return Nothing
                End If

                _pointDictionary(ChrW(733)) = stope
                _pointDictionary(ChrW(728)) = ring
                _pointDictionary(ChrW(738)) = holeDelays

                ' This token is built from the ring argument, not from hole_number: ring "R12"
                ' gives "12", and ring "AB" has no trailing digits, so the whole ring text is
                ' used.
                Dim holeNumberIntegerValue As String = GetHoleNumberIntegerComponent(ring)
                If Not String.IsNullOrEmpty(holeNumberIntegerValue) Then
                    _pointDictionary(ChrW(729)) = holeNumberIntegerValue
                Else
                    _pointDictionary(ChrW(729)) = ring
                End If

                _pointDictionary(ChrW(730)) = hole_number
                _pointDictionary(ChrW(731)) = hole_diameter
                _pointDictionary(ChrW(732)) = index.ToString()
                _pointDictionary(ChrW(740)) = point_number.ToString()

                If to_point IsNot Nothing Then
                    If from_point IsNot Nothing Then
                        ' Displacement runs from the previous point to this one. Example: (0,0,0)
                        ' to (3,4,0) at scale 1 gives d = 5, and the running total grows by 5.
                        ' Only the length is scaled; azimuth and dump are taken from the unscaled
                        ' vector.
                        displ = to_point - from_point
                        d = displ.magnitude() * DistanceScaleFactor
                        _total_distance += d

                        _pointDictionary(ChrW(736)) = ValueRounder().RoundToString(d)
                        _pointDictionary(ChrW(734)) = ValueRounder().RoundToString(displ.azimuth())
                        _pointDictionary(ChrW(735)) = ValueRounder().RoundToString(displ.dump())
                        _pointDictionary(ChrW(737)) = ValueRounder().RoundToString(_total_distance)
                    End If

                    If reference_point IsNot Nothing Then
                        If reference_plane IsNot Nothing Then
                            ' Only the presence of reference_point is checked; the point is
                            ' transformed by the plane's XZ transform alone, and only the
                            ' resulting x is stored.
                            Dim rotated_point = Point3Extensions.transform(to_point, reference_plane.getXZTransform())
                            _pointDictionary(ChrW(727)) = ValueRounder().RoundToString(rotated_point.x)
                        End If
                    End If
                End If

                ' The position token is set only when a count is given (single-point callers pass
                ' -1). Index 1 is tested first, so a one-point line gets the start marker, the
                ' point whose index equals the count gets the end marker, and points between get
                ' an empty string.
                If point_count > 0 Then
                    If index = 1 Then
                        _pointDictionary(ChrW(739)) = ChrW(782)
                    ElseIf index = point_count Then
                        _pointDictionary(ChrW(739)) = ChrW(785)
                    Else
                        _pointDictionary(ChrW(739)) = String.Empty
                    End If
                End If

                Dim rtn_list = New List(Of String)
                For Each it In A_Values
                    rtn_list.Add(SubstituteValue(it))
                Next

                Return rtn_list
            End Function

            ''' <summary>
            ''' Scans from the last character backward, pushing digits and stopping at the first
            ''' non-digit. The stack then yields them in their original order: "R12" pushes '2' then
            ''' '1' and returns "12", while "R12A" returns an empty string. Char.IsNumber also
            ''' accepts non-ASCII numeric characters.
            ''' </summary>
            Private Function GetHoleNumberIntegerComponent(holeNumber As String) As String

                Dim letters = New Stack(Of Char)

                Dim index As Integer = holeNumber.Length - 1
                While index >= 0

                    If Char.IsNumber(holeNumber.Chars(index)) Then
                        letters.Push(holeNumber.Chars(index))
                    Else
                        Exit While
                    End If

                    index -= 1
                End While

                Return New String(letters.ToArray)

            End Function

        End Class

        ''' <summary>
        ''' A point with the stope and ring used to fill its tokens in AddCustomLine; the
        ''' parameterless constructor leaves all three as Nothing.
        ''' </summary>
        Public Class CustomLinePoint
            Public Property point As Point3
            Public Property stope As String
            Public Property ring As String

            Public Sub New()
            End Sub

            ''' <summary>A point of a custom line with the stope and ring it marks.</summary>
            Public Sub New(point As Point3, stope As String, ring As String)
                Me.point = point
                Me.stope = stope
                Me.ring = ring
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' One output line: a string number, three coordinates and optional D values.
    ''' </summary>
    Public Class SurpacStringRecord

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal string_number As Integer, ByVal d_values As List(Of String))
            MyBase.New
            Me.X = x
            Me.Y = y
            Me.Z = z
            Me.StringNumber = string_number
            Me.DValues = d_values
        End Sub

        Public Property StringNumber As Integer

        Public Property X As Double

        Public Property Y As Double

        Public Property Z As Double

        Public Property DValues As List(Of String)

        ''' <summary>
        ''' Fields are written as string number, Y, X, Z (Y before X) in invariant culture, so the
        ''' decimal mark does not depend on the machine's locale. In each D value, every occurrence
        ''' of the join separator is replaced by another character, so a D value cannot split into
        ''' extra fields. Example: number 3, X 10.5, Y 20, Z 1 with no D values gives 3, 20, 10.5
        ''' and 1 joined in that order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim record As List(Of String)
            record = New List(Of String)
            record.Add(Me.StringNumber.ToString)
            record.Add(Me.Y.ToString(CultureInfo.InvariantCulture))
            record.Add(Me.X.ToString(CultureInfo.InvariantCulture))
            record.Add(Me.Z.ToString(CultureInfo.InvariantCulture))
            If Me.DValues IsNot Nothing AndAlso Me.DValues.Count > 0 Then
                For Each i In Me.DValues
                    record.Add(i.Replace(ChrW(44), ChrW(46)))
                Next
            End If

            Return String.Join(ChrW(44), record)
        End Function

        ''' <summary>
        ''' All zeros and no D values, so it is written as four zero fields; the add methods append
        ''' one after each point or line to close the group.
        ''' </summary>
        Public Shared Function NullRecord() As SurpacStringRecord
            Return New SurpacStringRecord(0, 0, 0, 0, Nothing)
        End Function

        ''' <summary>
        ''' Like NullRecord but with a single one-character D value; ToString writes it as the final
        ''' line.
        ''' </summary>
        Public Shared Function EndOfFile() As SurpacStringRecord
            Dim list = New List(Of String)()
            list.Add(ChrW(488))
            Return New SurpacStringRecord(0, 0, 0, 0, list)
        End Function
    End Class

End Namespace
