' Provides helpers for ring entities: removing pivot points that no hole of a ring uses, copying
' geometry from one ring entity into another, a dictionary keyed by ring entity that can fill in
' its values through a calculation delegate, and a comparer for sorting rings. The equality
' comparer nested in the dictionary class treats two ring entities as equal when their ids, angles
' within a small tolerance, reference point, ring set and the planned and surveyed lines of each
' hole all match. The sort comparer caches the split segments of every ring id it compares. One
' instance is meant to serve a whole sort and be disposed afterwards to release that cache.
Imports System.Text.RegularExpressions
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Sorting
Imports UUBase.Extensions
Imports calmeZo.Utilities

Public Module RingEntityActions
    ''' <summary>
    ''' Keeps only the pivot points that FindPivot returns for some hole of the ring, and matching
    ''' uses Point3's own equality through the HashSet. A ring with no holes ends up with no pivot
    ''' points. Does nothing when the entity or its ring is Nothing.
    ''' </summary>
    Public Sub RemoveUnusedPivots(ByVal re As RingEntity)
        If re Is Nothing Then Exit Sub

        If re.Ring IsNot Nothing Then
            Dim pivots As New HashSet(Of UUBase.Common.Math.Geometry.Point3)

            For Each h As UUBase.Common.Core.Hole In re.Ring.Holes
                Dim pivot As UUBase.Common.Math.Geometry.Point3 = RingEntityAccessors.FindPivot(re, h)
                pivots.Add(pivot)
            Next

            re.Ring.PivotPoints.RemoveAll(Function(pivot) Not pivots.Contains(pivot))
        End If
    End Sub

    ''' <summary>
    ''' Copies edit state, ring geometry, downholes and error data from other into re, then raises
    ''' the geometry-change notification. other must not be Nothing, since its members are read
    ''' without a check. When re is associated with a blast, an exception is thrown before anything
    ''' is changed.
    ''' </summary>
    Public Sub LoadGeometry(ByVal re As RingEntity, ByVal other As RingEntity)
        If re Is Nothing Then Return

        If RingEntityAccessors.RingAssociatedWithBlast(re) Then
            Throw New Exception("UNREADABLE_MESSAGE_1")
        End If

        If RingEntityAccessors.RingAssociatedWithBlast(re) Then
            Throw New Exception("UNREADABLE_MESSAGE_2")
        End If

        re.EditState = other.EditState

        ' Cleared before the ring is replaced. The ring is copied through Clone, while downholes
        ' and error data below are assigned from other as they are.
        re.ClearReferenceLineParameter()

        re.Ring = other.Ring.Clone()

        re.Downholes = other.Downholes

        re.ErrorData = other.ErrorData
        ' Raised last, after every copied field is in place, so listeners see the complete new
        ' state.
        re.notifyGeometryChange()

    End Sub
End Module

''' <summary>
''' Dictionary keyed by ring entity whose Add overloads ignore Nothing keys and keys already
''' present, instead of throwing as the base Dictionary.Add does for a duplicate.
''' </summary>
Public Class RingEntityDictionary(Of T)
    Inherits Dictionary(Of RingEntity, T)

    Public Property CalculationFunction As RingCalculationFunction

    ''' <summary>
    ''' Computes the value with CalculationFunction. When no function is set, nothing is stored and
    ''' the key stays absent.
    ''' </summary>
    Public Overloads Sub Add(re As RingEntity)
        If re Is Nothing Then Return
        If ContainsKey(re) Then Return

        If CalculationFunction IsNot Nothing Then Me(re) = CalculationFunction.Invoke(re)
    End Sub

    Public Overloads Sub Add(re As RingEntity, value As T)
        If re Is Nothing Then Return
        If ContainsKey(re) Then Return

        Me(re) = value
    End Sub

    Public Delegate Function RingCalculationFunction(ByVal re As RingEntity) As T

    ''' <summary>
    ''' This Comparer is to be showing equals for the cloned Ringentities
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RingEntityEqualityComparer
        Implements IEqualityComparer(Of RingEntity)

        ''' <summary>
        ''' Private constructor, so the shared Instance is the only instance.
        ''' </summary>
        Private Sub New()
        End Sub

        Private Shared ReadOnly _instance As New RingEntityEqualityComparer()

        Public Shared ReadOnly Property Instance() As RingEntityEqualityComparer
            Get
                Return _instance
            End Get
        End Property

        ''' <summary>
        ''' Two entities are equal only when their Ids match, Azimuth and Dump agree within 0.00001,
        ''' and their reference points are both Nothing or pass EqualValue. Their ring sets must
        ''' also be the same object or both Nothing, and the holes of their rings must match
        ''' pairwise by position.
        ''' </summary>
        Public Overloads Function Equals(ByVal x As RingEntity, ByVal y As RingEntity) As Boolean Implements IEqualityComparer(Of RingEntity).Equals
            If x Is y Then Return True

            If x Is Nothing AndAlso y Is Nothing Then Return True

            If x IsNot Nothing AndAlso y IsNot Nothing Then

                If String.Equals(x.Id, y.Id) AndAlso x.Azimuth.EffectivelyEquals(y.Azimuth, 0.00001) AndAlso _
                    x.Dump.EffectivelyEquals(y.Dump, 0.00001) Then

                    If x.ReferencePoint IsNot Nothing AndAlso y.ReferencePoint IsNot Nothing Then

                        If Not x.ReferencePoint.EqualValue(y.ReferencePoint) Then
                            Return False
                        End If

                    ElseIf x.ReferencePoint IsNot Nothing OrElse y.ReferencePoint IsNot Nothing Then

                        Return False

                    End If

                    ' Ring sets must be the very same object, so two distinct sets never match
                    ' even if their content is equal.
                    If x.RingSet IsNot y.RingSet Then
                        Return False

                    ElseIf x.RingSet IsNot Nothing AndAlso y.RingSet IsNot Nothing Then
                        If x.RingSet.Scenario IsNot y.RingSet.Scenario Then Return False

                    ElseIf x.RingSet IsNot Nothing OrElse y.RingSet IsNot Nothing Then
                        Return False
                    End If

                    ' Holes are compared by index, so the same holes in a different order make the
                    ' entities unequal. When either ring is Nothing the hole check is skipped, and
                    ' the entities can still be equal.
                    If x.Ring IsNot Nothing AndAlso y.Ring IsNot Nothing Then
                        If x.Ring.Holes.Count <> y.Ring.Holes.Count Then Return False

                        For i As Integer = 0 To x.Ring.Holes.Count - 1
                            Dim hX As Hole = x.Ring.Holes(i)
                            Dim hY As Hole = y.Ring.Holes(i)

                            If hX.Planned IsNot Nothing AndAlso hY.Planned IsNot Nothing Then
                                If Not hX.Planned.Equals(hY.Planned) Then Return False
                            ElseIf hX.Planned IsNot Nothing OrElse hY.Planned IsNot Nothing Then
                                Return False
                            End If


                            ' Both surveyed lines Nothing passes, exactly one Nothing fails, and
                            ' otherwise HoleLine.Equals decides.
                            If hX.Surveyed IsNot Nothing Then
                                If (hY.Surveyed Is Nothing OrElse Not HoleLine.Equals(hX.Surveyed, hY.Surveyed)) Then Return False
                            ElseIf hY.Surveyed IsNot Nothing Then
                                Return False
                            End If

                        Next
                    End If

                    Return True
                End If

            End If

            Return False
        End Function

        Public Overloads Function GetHashCode(ByVal obj As RingEntity) As Integer Implements IEqualityComparer(Of RingEntity).GetHashCode
            Return HashCodes.CreateHashCode()
        End Function

    End Class

End Class

''' <summary>
''' Orders ring entities either by a natural sort of their ids or by hole count. Any other sort
''' option makes all rings compare equal.
''' </summary>
Public Class RingEntityNaturalSortComparer
    Implements IComparer(Of RingEntity)
    Implements IDisposable

    'AA-131 Upon each invocation of RingEntityNaturalSortComparer, memory usage goes up.
    'The split values are kept in a Dictionary based cache. Implements IDisposable to release
    'the cache and avoid increasing memory.


    Private _reverse As Boolean

    Private _sortOption As TableSortOptions.RingSortOrderOptions

    ''' <summary>
    ''' Cache from an id string to its split segments. Compare fills it and Dispose empties it, and
    ''' it grows by one entry for each distinct id seen.
    ''' </summary>
    Private _lookAhead As Dictionary(Of String, String())

    ''' <summary>Compares rings by the column given; reverse True sorts ascending.</summary>
    Public Sub New(sortOption As TableSortOptions.RingSortOrderOptions, reverse As Boolean)
        _sortOption = sortOption
        _reverse = reverse
        _lookAhead = New Dictionary(Of String, String())
    End Sub

    ''' <summary>
    ''' For the Number option, identical ids give 0. Otherwise each id is split once and cached, the
    ''' first differing segment decides through CompareSegment, and when all shared segments match,
    ''' the id with more segments sorts after. The raw result is negated unless _reverse is True.
    ''' Comparing two different ids with the Number option must not happen after Dispose, since the
    ''' cache is then Nothing.
    ''' </summary>
    Private Function Compare(curRing As RingEntity, nextRing As RingEntity) As Integer _
                            Implements IComparer(Of RingEntity).Compare

        Dim curValue As String
        Dim nextValue As String

        Dim curParts As String()
        Dim nextParts As String()


        Dim result As Integer
        Dim v As Double
        Dim w As Double
        Dim idx As Integer
        Dim r As Integer

        If _sortOption = TableSortOptions.RingSortOrderOptions.Number Then
            curValue = String.Empty
            nextValue = String.Empty

            If _sortOption = TableSortOptions.RingSortOrderOptions.Number Then
                curValue = curRing.Id
                nextValue = nextRing.Id
            End If

            curParts = Nothing
            nextParts = Nothing

            If curValue = nextValue Then
                r = 0
                Return If(_reverse, r, -r)
            End If

            If Not _lookAhead.TryGetValue(curValue, curParts) Then
                curParts = Regex.Split(curValue.Replace("UNREADABLE_SEPARATOR", ""), "UNREADABLE_PATTERN")
                _lookAhead.Add(curValue, curParts)
            End If

            If Not _lookAhead.TryGetValue(nextValue, nextParts) Then
                nextParts = Regex.Split(nextValue.Replace("UNREADABLE_SEPARATOR", ""), "UNREADABLE_PATTERN")
                _lookAhead.Add(nextValue, nextParts)
            End If

            result = 0
            idx = 0

            Do While idx < curParts.Length AndAlso idx < nextParts.Length
                If curParts(idx) <> nextParts(idx) Then
                    result = CompareSegment(curParts(idx), nextParts(idx))
                    Return If(_reverse, result, -result)
                End If
                idx += 1
            Loop

            ' When all shared segments are equal, parts {A, 1} against {A, 1, B} give -1, so the
            ' shorter id comes first in ascending order.
            If nextParts.Length > curParts.Length Then
                result = -1
            ElseIf curParts.Length > nextParts.Length Then
                result = 1
            Else
                result = 0
            End If

            Return If(_reverse, result, -result)
        End If

        If _sortOption = TableSortOptions.RingSortOrderOptions.HoleCount Then
            v = RingEntityCalculations.GetHoleCount(curRing)
            w = RingEntityCalculations.GetHoleCount(nextRing)
        Else
            v = 0
            w = 0
        End If

        ' Hole counts 3 and 7 give -1 with _reverse True, placing the ring with fewer holes first,
        ' and give 1 with _reverse False.
        If v = w Then
            result = 0
        ElseIf v < w Then
            result = If(_reverse, -1, 1)
        Else
            result = If(_reverse, 1, -1)
        End If

        Return result
    End Function

    ''' <summary>
    ''' When both segments parse as Integer they compare numerically, so 2 sorts before 10.
    ''' Otherwise the culture-sensitive String.CompareTo is used, so 10 against 9a compares as text.
    ''' </summary>
    Private Shared Function CompareSegment(ByVal curSegment As String, ByVal nextSegment As String) As Integer
        'Try a numeric comparison if both segments can be parsed as numbers
        Dim n1 As Integer
        Dim n2 As Integer

        If Integer.TryParse(curSegment, n1) AndAlso Integer.TryParse(nextSegment, n2) Then
            Return n1.CompareTo(n2)
        Else
            Return curSegment.CompareTo(nextSegment)
        End If

    End Function

    ''' <summary>
    ''' Releases the id cache, after which the instance can no longer compare by number.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _lookAhead.Clear()
        _lookAhead = Nothing
    End Sub

End Class
