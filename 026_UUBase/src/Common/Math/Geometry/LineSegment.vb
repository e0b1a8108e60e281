Namespace Common.Math.Geometry

    ''' <summary>
    ''' The part of a line from Point to SecondPoint; its components run from 0 at Point to Length at
    ''' SecondPoint.
    ''' </summary>
    <Serializable>
    Public Class LineSegment
        Inherits Line

        Private ReadOnly _second As Point3

        Public Sub New(p1 As Point3, p2 As Point3)
            MyBase.New(p1, p2)
            _second = p2.Clone()
        End Sub

        Public ReadOnly Property SecondPoint As Point3
            Get
                Return _second.Clone()
            End Get
        End Property

        Public ReadOnly Property Length As Double
            Get
                Return Point3.distanceBetween(_point, _second)
            End Get
        End Property

        ''' <summary>SecondPoint - Point.</summary>
        Public ReadOnly Property Vector As Vector3
            Get
                Return _second - _point
            End Get
        End Property

        Public Function Midpoint() As Point3
            Return Point3.midpoint(_point, _second)
        End Function

        ''' <summary>The point of the segment nearest to p.</summary>
        Public Function nearestPoint(p As Point3) As Point3
            Dim t = System.Math.Max(0.0, System.Math.Min(Length, getProjectionComponentOf(p)))
            Return getPointAt(t)
        End Function

        ''' <summary>The distance from p to the nearest point of the segment.</summary>
        Public Shared Function distance(segment As LineSegment, p As Point3) As Double
            Return Point3.distanceBetween(p, segment.nearestPoint(p))
        End Function

        Public Function Reversed() As LineSegment
            Return New LineSegment(_second, _point)
        End Function

        Public Overrides Function transform(m As Double(,)) As Line
            Return New LineSegment(_point.transform(m), _second.transform(m))
        End Function

        ''' <summary>
        ''' Where the line crosses the segment, as a component of the line: the lines must come within
        ''' tolerance of each other, at a point of the segment (its ends included, within
        ''' tolerance). NaN when they do not cross.
        ''' </summary>
        Public Function crossingComponentOf(line As Line, tolerance As Double) As Double
            Dim len = Length
            If len <= tolerance Then
                Return If(line.distanceTo(_point) <= tolerance, line.getProjectionComponentOf(_point), Double.NaN)
            End If
            Dim c = getSkewComponents(line, Me)
            If Double.IsNaN(c.Item1) Then Return Double.NaN
            If c.Item2 < -tolerance OrElse c.Item2 > len + tolerance Then Return Double.NaN
            If Point3.distanceBetween(line.getPointAt(c.Item1), getPointAt(c.Item2)) > tolerance Then Return Double.NaN
            Return c.Item1
        End Function

        ''' <summary>
        ''' The components of line where it crosses the segments, sorted, each once; with
        ''' onlyPositive, those below zero are left out.
        ''' </summary>
        Public Shared Function getPositiveComponents(line As Line, segments As IEnumerable(Of LineSegment), onlyPositive As Boolean, tolerance As Double) As SortedSet(Of Double)
            Dim result As New SortedSet(Of Double)
            If segments Is Nothing Then Return result
            For Each s In segments
                Dim t = s.crossingComponentOf(line, tolerance)
                If Double.IsNaN(t) Then Continue For
                If onlyPositive AndAlso t < 0 Then Continue For
                result.Add(t)
            Next
            Return result
        End Function

        ''' <summary>A crossing of a line with a segment: the component on the line and the segment crossed.</summary>
        Public Class ComponentSegment
            Public Sub New(component As Double, lineSegment As LineSegment)
                Me.Component = component
                Me.lineSegment = lineSegment
            End Sub
            Public ReadOnly Property Component As Double
            Public ReadOnly Property lineSegment As LineSegment
        End Class

        ''' <summary>The crossings of line with the segments, in the order of the segments.</summary>
        Public Shared Function getComponentsWithSegments(line As Line, segments As IEnumerable(Of LineSegment), tolerance As Double) As List(Of ComponentSegment)
            Dim result As New List(Of ComponentSegment)
            For Each s In segments
                Dim t = s.crossingComponentOf(line, tolerance)
                If Not Double.IsNaN(t) Then result.Add(New ComponentSegment(t, s))
            Next
            Return result
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim s = TryCast(obj, LineSegment)
            Return s IsNot Nothing AndAlso s.Point = _point AndAlso s.SecondPoint = _second
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _point.GetHashCode() Xor (_second.GetHashCode() << 1)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "LineSegment {0} - {1}", _point, _second)
        End Function

    End Class

End Namespace
