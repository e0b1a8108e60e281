Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>The geometry of a hole as planned or as surveyed: its path from collar to toe, its radius (m) and a note.</summary>
    <Serializable>
    Public Class HoleLine

        Public Sub New()
            Polyline = New Polyline()
        End Sub

        Public Sub New(polyline As Polyline, radius As Double, Optional comments As String = "")
            Me.Polyline = If(polyline, New Polyline())
            Me.Radius = radius
            Me.Comments = If(comments, String.Empty)
        End Sub

        Public Property Polyline As Polyline
        Public Property Radius As Double
        Public Property Comments As String = String.Empty
        ''' <summary>The name the line had where it came from (a survey file's hole name).</summary>
        Public Property Id As String = String.Empty
        Public Property Details As New HoleLineDetails()

        Public ReadOnly Property Collar As Point3
            Get
                Return Polyline.FirstPoint
            End Get
        End Property

        Public ReadOnly Property Toe As Point3
            Get
                Return Polyline.LastPoint
            End Get
        End Property

        Public ReadOnly Property Length As Double
            Get
                Return Polyline.length()
            End Get
        End Property

        Public Function Clone() As HoleLine
            Return New HoleLine(Polyline.Clone(), Radius, Comments) With {.Id = Id, .Details = New HoleLineDetails() With {.DateCreated = Details.DateCreated, .DateSurveyed = Details.DateSurveyed}}
        End Function

        ''' <summary>How far the first line's collar lies from the second's (NaN when either is missing).</summary>
        Public Shared Function DifferenceBetweenHoleCollars(a As HoleLine, b As HoleLine) As Double
            If a Is Nothing OrElse b Is Nothing OrElse a.Collar Is Nothing OrElse b.Collar Is Nothing Then Return Double.NaN
            Return Point3.distanceBetween(a.Collar, b.Collar)
        End Function

        Public Shared Function DifferenceBetweenHoleToes(a As HoleLine, b As HoleLine) As Double
            If a Is Nothing OrElse b Is Nothing OrElse a.Toe Is Nothing OrElse b.Toe Is Nothing Then Return Double.NaN
            Return Point3.distanceBetween(a.Toe, b.Toe)
        End Function

        ''' <summary>The first line's length less the second's.</summary>
        Public Shared Function DifferenceBetweenHoleLengths(a As HoleLine, b As HoleLine) As Double
            If a Is Nothing OrElse b Is Nothing Then Return Double.NaN
            Return a.Length - b.Length
        End Function

    End Class

    ''' <summary>When a hole's line was made and, for a surveyed line, surveyed.</summary>
    <Serializable>
    Public Class HoleLineDetails
        Public Property DateCreated As Date? = Date.UtcNow
        Public Property DateSurveyed As Date?
    End Class

    ''' <summary>The cutting of paths that the holes and charges share.</summary>
    Friend Module PolylineSections

        ''' <summary>The part of the path between two distances from its start (clipped to the path).</summary>
        Public Function Section(path As Polyline, fromDistance As Double, toDistance As Double) As Polyline
            Dim total = path.length()
            Dim a = System.Math.Max(0.0, System.Math.Min(total, fromDistance))
            Dim b = System.Math.Max(a, System.Math.Min(total, toDistance))
            Dim points As New List(Of Point3) From {path.getPointAt(a)}
            Dim run = 0.0
            For i = 0 To path.Points.Count - 2
                run += Point3.distanceBetween(path.Points(i), path.Points(i + 1))
                If run > a + 0.0000001 AndAlso run < b - 0.0000001 Then points.Add(path.Points(i + 1).Clone())
            Next
            points.Add(path.getPointAt(b))
            Return New Polyline(points)
        End Function

    End Module

End Namespace
