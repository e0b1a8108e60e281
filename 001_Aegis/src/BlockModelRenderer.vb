' Draws a planar cross-section of a block model, with one style per legend entry. Draw slices the
' model by the plane. Each sliced block polygon has its edges moved by a signed inset, is
' transformed to the viewport, and is filled and outlined in its entry's colours. Block values can
' be drawn as centred labels. The slice result is kept in _slices and reused on later draws. It is
' dropped only when a setter receives a different model, legend or parameter object, or when
' ClearBlockModelSlice is called.
Imports System.Drawing.Drawing2D
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class BlockModelRenderer

#Region " Private Fields "

    ''' <summary>
    ''' Each legend entry paired with the sliced blocks drawn in its style. Nothing means Draw must
    ''' slice again.
    ''' </summary>
    Private _slices As List(Of Tuple(Of Legend.LegendEntry, System.Collections.Generic.List(Of BlockModel.SlicedEntity)))

    Private _blockModel As BlockModel

    Private _legend As Legend
    Private _displayParams As BlockModelDisplayParameters

#End Region

#Region " Properties "

    Public Property BlockModel As BlockModel
        Get
            Return _blockModel
        End Get
        Set(value As BlockModel)
            ' The comparison is by reference, so changing properties of the same object does not
            ' clear the cached slice.
            If Not _blockModel Is value Then
                _blockModel = value
                ClearBlockModelSlice()
            End If
        End Set
    End Property

    Public Property Legend As Legend
        Get
            Return _legend
        End Get
        Set(value As Legend)
            If Not _legend Is value Then
                _legend = value
                ClearBlockModelSlice()
            End If
        End Set
    End Property

    Public Property BlockModelDisplayParameters As BlockModelDisplayParameters
        Get
            Return _displayParams
        End Get
        Set(value As BlockModelDisplayParameters)
            If Not _displayParams Is value Then
                _displayParams = value
                ClearBlockModelSlice()
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Sub ClearBlockModelSlice()
        _slices = Nothing
    End Sub

    Public Sub Draw(ByVal g As Graphics, ByVal matrix As Matrix, ByVal plane As CoordinatePlane3, ByVal font As Font, ByVal viewport As Viewport2D)
        If matrix Is Nothing Then Exit Sub

        If _legend Is Nothing OrElse _blockModel Is Nothing Then Exit Sub

        ' plane.d <> plane.d is true only when d is NaN. The field index must lie within 0 to
        ' ValueDescriptions.Count - 1.
        If _displayParams Is Nothing OrElse plane.d <> plane.d OrElse _displayParams.BlockModelField < 0 OrElse
            _displayParams.BlockModelField >= _blockModel.ValueDescriptions.Count() Then Exit Sub

        ' Draw slices only while _slices is Nothing. Later calls reuse the result, whatever plane
        ' is passed, until ClearBlockModelSlice runs.
        If _slices Is Nothing Then
            _slices = BlockModel.Slice(plane, _legend, _displayParams.BlockModelField)
        End If

        If _slices.Count > 0 Then
            Dim format = New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
            }

            ' When the inset is not absolute, its sign is negated and it is applied to points
            ' already in viewport coordinates. When it is absolute, it is applied in model
            ' coordinates before the transform.
            Dim inset = If(_displayParams.InsetIsAbsolute, _displayParams.Inset, -_displayParams.Inset)
            For Each pair In _slices
                Dim entry = pair.Item1

                ' Opacities are scaled from 0–1 to an alpha byte. A value outside that range gives
                ' an alpha outside 0–255, and FromArgb throws.
                Using pen As New Pen(Color.FromArgb(CInt(_displayParams.LineOpacity * 255), entry.LineColor.R, entry.LineColor.G, entry.LineColor.B))
                    pen.Alignment = PenAlignment.Inset
                    pen.DashStyle = entry.DashStyle
                    pen.Width = entry.LineWidth

                    Using brush = New SolidBrush(Color.FromArgb(CInt(_displayParams.FillOpacity * 255), entry.FillColor.R, entry.FillColor.G, entry.FillColor.B))
                        For Each block In pair.Item2
                            Dim points As PointF() = block.Points

                            If Not _displayParams.InsetIsAbsolute Then
                                ' TransformPoints changes the array in place, so a copy is taken
                                ' to keep block.Points, which stays cached in _slices, in model
                                ' coordinates.
                                points = points.ToArray()
                                viewport.Matrix.TransformPoints(points)
                            End If

                            Dim retPoints(points.Count - 1) As PointF
                            For p = 0 To points.Count - 1
                                Dim this = points(p)
                                ' Indices wrap around. For four points, p = 0 uses point 3 as
                                ' last, and p = 3 uses point 0 as next.
                                Dim last = points(If(p = 0, points.Count - 1, p - 1))
                                Dim [next] = points((p + 1) Mod points.Count)

                                ' u1 and u2 are the inset-length perpendiculars of the incoming
                                ' and outgoing edges. The new vertex is where the two shifted edge
                                ' lines cross. At a right-angle corner with inset 0.1, it moves
                                ' 0.1 along each edge normal, about 0.141 diagonally.
                                Dim u1 = inset * VectorF.FromDifferenceOf(this, last).Norm().Perp()
                                Dim u2 = inset * VectorF.FromDifferenceOf([next], this).Norm().Perp()

                                ' If the two adjacent edges are parallel, for example with three
                                ' collinear vertices, the vertex is shifted along the first edge's perpendicular.
                                retPoints(p) = GetLineIntersection(last + u1, this + u1, this + u2, [next] + u2)
                                If Single.IsNaN(retPoints(p).X) OrElse Single.IsNaN(retPoints(p).Y) Then retPoints(p) = this + u1
                            Next

                            points = retPoints

                            If _displayParams.InsetIsAbsolute Then
                                points = points.ToArray()
                                viewport.Matrix.TransformPoints(points)
                            End If

                            g.FillPolygon(brush, points)
                            g.DrawSafePolygon(pen, points)
                        Next
                    End Using
                End Using
            Next

            If BlockModelDisplayParameters.ShowValues Then
                For Each pair In _slices
                    For Each block In pair.Item2
                        ' The bounds start at infinity, so the first point replaces both corners.
                        Dim minPoint As New PointF(Double.PositiveInfinity, Double.PositiveInfinity)
                        Dim maxPoint As New PointF(Double.NegativeInfinity, Double.NegativeInfinity)
                        Dim points As PointF() = block.Points

                        For i = 0 To points.Length - 1
                            Dim point = points(i)

                            minPoint = New PointF(Math.Min(minPoint.X, point.X), Math.Min(minPoint.Y, point.Y))
                            maxPoint = New PointF(Math.Max(maxPoint.X, point.X), Math.Max(maxPoint.Y, point.Y))
                        Next

                        ' Labels sit at the centre of the block's bounding box in model
                        ' coordinates, not its inset outline. For points (0,0) and (4,2) the
                        ' centre is (2,1), which is then transformed to the viewport.
                        Dim location = {New PointF((minPoint.X + maxPoint.X) / 2, (minPoint.Y + maxPoint.Y) / 2)}
                        viewport.Matrix.TransformPoints(location)

                        g.DrawString(block.Value.ToString(""), font, Brushes.Black, location(0), format)
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the determinant formula for the crossing of the infinite lines p1–p2 and p3–p4.
    ''' Example: (0,0)–(1,0) and (1,-1)–(1,1) give bottom = 2 and the point (1,0).
    ''' </summary>
    Private Function GetLineIntersection(ByVal p1 As PointF, ByVal p2 As PointF, ByVal p3 As PointF, ByVal p4 As PointF) As PointF
        Dim x, y As Single

        ' bottom is zero for parallel lines. Division then yields infinity or NaN, and both cases
        ' come back as NaN for the caller to test.
        Dim bottom = (p1.X - p2.X) * (p3.Y - p4.Y) - (p1.Y - p2.Y) * (p3.X - p4.X)
        x = ((p1.X * p2.Y - p1.Y * p2.X) * (p3.X - p4.X) - (p1.X - p2.X) * (p3.X * p4.Y - p3.Y * p4.X)) / bottom

        y = ((p1.X * p2.Y - p1.Y * p2.X) * (p3.Y - p4.Y) - (p1.Y - p2.Y) * (p3.X * p4.Y - p3.Y * p4.X)) / bottom

        If Single.IsInfinity(x) Or Single.IsInfinity(y) Then
            Return New PointF(Single.NaN, Single.NaN)
        End If

        Return New PointF(x, y)
    End Function

#End Region
End Class
