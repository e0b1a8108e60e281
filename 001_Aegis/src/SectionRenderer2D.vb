' Draws a 2D cross-section of a 3D scene on a CoordinatePlane3, layering a block-model slice, mesh
' slices, polylines, projected points, caller text and a compass inside the renderer's bounds. The
' plane supplies two matrices. The forward one lets To2d keep a point's frame x and z and drop y,
' its offset off the plane. The inverse one lets Model2DToWorld and GenerateMatrix put y back at 0
' and return to world space. GenerateMatrix must run before drawing: it builds the base screen
' matrix and stores the world corners of the visible area in _viewQuad, which ShowScaleOverlay and
' ShowGridOverlay read to size their ticks and lines. The properties forward data and styles to
' five sub-renderers made in the constructor, and Draw calls them in a fixed back-to-front order.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Assets
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports Aegis.Extensions.MathGeometryExtensions
Imports Aegis.GDI.Stope_Renderers
Imports Aegis.GDI.Scene.Scene_Layers.General.Points

''' <summary>
''' Subclasses add plane-specific graphics by overriding Render, which Draw calls after the built-in
''' layers and before the text and compass.
''' </summary>
Public Class SectionRenderer2D
    Inherits CadRenderer2d

    ''' <summary>
    ''' May be Nothing; the block model, polylines and points renderers get it at draw time, and the
    ''' mesh renderer gets it when Meshes is set.
    ''' </summary>
    Protected _plane As CoordinatePlane3
    ''' <summary>
    ''' World-to-section matrix: after it, a point's x and z are its 2D coordinates and its y is the
    ''' offset off the plane.
    ''' </summary>
    Protected _transform As Double(,)
    ''' <summary>
    ''' Section-to-world matrix, used wherever a 2D or screen position must be turned back into 3D.
    ''' </summary>
    Protected _inverseTransform As Double(,)
    ''' <summary>
    ''' World corners of the visible area, in the order top-left, top-right, bottom-right,
    ''' bottom-left; it stays Nothing until GenerateMatrix runs with non-zero bounds.
    ''' </summary>
    Protected _viewQuad As Point3()
    ''' <summary>
    ''' Labels as model-2D positions with their text; Draw centres each one on its point when
    ''' ShowText is set.
    ''' </summary>
    Protected _text As List(Of Tuple(Of PointF, String))
    ''' <summary>
    ''' Sub-renderers, each built once in the constructor; the properties below forward data and
    ''' styles to them, and Draw calls them in turn.
    ''' </summary>
    Protected _meshSliceRenderer As MeshesRenderer
    Protected _polylinesRenderer As PolylinesRenderer
    Protected _blockModelRenderer As BlockModelRenderer
    Protected _gridOverlayRenderer As GridOverlayRenderer
    Protected _pointsProjectionRenderer As PointsProjectionRenderer

    ''' <summary>
    ''' A renderer of the section of the model by the plane: its frame has x along the plane's u
    ''' vector, z along its v vector and y off the plane.
    ''' </summary>
    Public Sub New(plane As CoordinatePlane3)
        _plane = plane
        ' With a null plane both matrices stay Nothing.
        If plane IsNot Nothing Then
            _transform = plane.getXZTransform()
            _inverseTransform = plane.getInverseXZTransform()
        End If
        _text = New List(Of Tuple(Of PointF, String))
        ' Only the mesh renderer is switched on here; the block model layer is gated by
        ' ShowBlockModelSlice in Draw instead.
        _meshSliceRenderer = New MeshesRenderer() With {.Show = True}
        _polylinesRenderer = New PolylinesRenderer()
        _blockModelRenderer = New BlockModelRenderer()
        _gridOverlayRenderer = New GridOverlayRenderer()
        _pointsProjectionRenderer = New PointsProjectionRenderer()
    End Sub

    Public Property ShowText As Boolean
    Public Property TextBackgroundTransparent As Boolean

    ' Display Scale
    Public Property ShowScale As Boolean

    ' Compass
    Public Property ShowCompass As Boolean
    Public Property OverlayGrid As GridOverlyType
    Public Property CompassLocation As CompassLocationChoices
    Public Property CompassScale As Single

    'Reference Line
    Public Property ShowReferenceLine As Boolean
    Public Property ReferenceLineColor As Color
    Public Property ReferenceLineThickness As Single
    Public Property ReferenceLineStyle As DashStyle

    Public Property UsePathReportStyle As Boolean
    Public Property ScaleColor As Color
    Public Property CompassColor As Color

    ' Block Model
    Public Property ShowBlockModelSlice As Boolean

    ''' <summary>
    ''' BlockModel, Legend and BlockModelDisplayParameters hold no state of their own: each reads
    ''' and writes straight through to the block model renderer and returns Nothing if it is absent.
    ''' </summary>
    Public Property BlockModel As BlockModel
        Get
            If _blockModelRenderer IsNot Nothing Then
                Return _blockModelRenderer.BlockModel
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As BlockModel)
            If _blockModelRenderer IsNot Nothing Then
                _blockModelRenderer.BlockModel = value
            End If
        End Set
    End Property

    Public Property Legend As Legend
        Get
            If _blockModelRenderer IsNot Nothing Then
                Return _blockModelRenderer.Legend
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Legend)
            If _blockModelRenderer IsNot Nothing Then
                _blockModelRenderer.Legend = value
            End If
        End Set
    End Property

    Public Property BlockModelDisplayParameters As BlockModelDisplayParameters
        Get
            If _blockModelRenderer IsNot Nothing Then
                Return _blockModelRenderer.BlockModelDisplayParameters
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As BlockModelDisplayParameters)
            If _blockModelRenderer IsNot Nothing Then
                _blockModelRenderer.BlockModelDisplayParameters = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept only to detect when a new list is assigned; the slice itself lives in the mesh
    ''' renderer.
    ''' </summary>
    Private _meshes As List(Of Mesh)
    <Browsable(False)>
    Public Property Meshes As List(Of Mesh)
        Get
            Return _meshes
        End Get
        Set(ByVal value As List(Of Mesh))
            ' The slice is recomputed only when a different list instance is assigned, so adding
            ' meshes to the current list and assigning it again does nothing; assign a new list to
            ' refresh.
            If _meshes IsNot value Then
                _meshes = value
                If _meshSliceRenderer IsNot Nothing Then
                    ' A copy of the list is handed over, and Nothing becomes an empty list, so the
                    ' renderer always receives a list.
                    _meshSliceRenderer.GetMeshSlice(_plane, If(_meshes IsNot Nothing, New List(Of Mesh)(_meshes), New List(Of Mesh)()))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Per-mesh polygon styles, read and written directly on the mesh renderer's dictionary.
    ''' </summary>
    Public Property MeshStyles As Dictionary(Of Mesh, PolygonStyle)
        Get
            If _meshSliceRenderer Is Nothing Then Return Nothing
            Return _meshSliceRenderer.Styles
        End Get
        Set(ByVal value As Dictionary(Of Mesh, PolygonStyle))
            If _meshSliceRenderer IsNot Nothing Then
                _meshSliceRenderer.Styles = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keyed by path, this dictionary is the only path data this class hands to the polylines
    ''' renderer.
    ''' </summary>
    Public Property PolylineStyles As Dictionary(Of AegisPath, LineStyle2)
        Get
            If _polylinesRenderer Is Nothing Then Return Nothing
            Return _polylinesRenderer.PathsAndStyle
        End Get
        Set(ByVal value As Dictionary(Of AegisPath, LineStyle2))
            If _polylinesRenderer IsNot Nothing Then
                _polylinesRenderer.PathsAndStyle = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored array itself, so a caller that writes into it changes every later
    ''' conversion.
    ''' </summary>
    Public ReadOnly Property Transform As Double(,)
        Get
            Return _transform
        End Get
    End Property

    Public ReadOnly Property InverseTransform As Double(,)
        Get
            Return _inverseTransform
        End Get
    End Property

    Public ReadOnly Property Plane As CoordinatePlane3
        Get
            Return _plane
        End Get
    End Property

    ''' <summary>
    ''' Nothing until GenerateMatrix has run with non-zero bounds.
    ''' </summary>
    Public ReadOnly Property ViewQuad As Point3()
        Get
            Return _viewQuad
        End Get
    End Property

    ' Override these functions to draw additional graphics on the section based on the geometry of the section's plane.
    Public Overridable Sub Render(ByVal g As Graphics, ByVal focused As Boolean)
    End Sub

    Public Sub ClearBlockModelSlice()
        If _blockModelRenderer IsNot Nothing Then
            _blockModelRenderer.ClearBlockModelSlice()
        End If
    End Sub

    Private _pointstyle As Dictionary(Of PointAsset, UUBase.Common.ObjectStyles.PointStyle)
    Public Property PointStyles As Dictionary(Of PointAsset, UUBase.Common.ObjectStyles.PointStyle)
        Get
            Return _pointstyle
        End Get
        Set
            ' Uses the same reference rule as Meshes: only a new dictionary instance is passed on
            ' to the points renderer.
            If _pointstyle IsNot Value Then
                _pointstyle = Value
                _pointsProjectionRenderer.PointsAndStyle = _pointstyle
            End If
        End Set
    End Property

    ' ======================================
    ' Functions for conversion of coordinates
    ' ======================================

    Public Function Model2DToWorld(point As PointF) As Point3
        ' The 2D x becomes the frame's x and the 2D y its z, and y = 0 puts the point on the plane
        ' before the inverse matrix maps it to world space; To2d reverses this.
        Return New Point3(point.X, 0, point.Y).transform(_inverseTransform)
    End Function

    Public Function Model2DToWorld(vector As VectorF) As Vector3
        ' Same mapping as the point overload, applied to a direction.
        Return New Vector3(vector.X, 0, vector.Y).transform(_inverseTransform)
    End Function

    Public Function screenTo2DModel(x As Single, y As Single) As PointF
        ' With no viewport the result is PointF.Empty, which is the same value as the model origin
        ' (0, 0).
        If _viewport IsNot Nothing Then
            Return _viewport.ScreenTo2DModel(New PointF(x, y))
        End If
        Return PointF.Empty
    End Function

    Protected Overrides Sub GenerateMatrix()
        ' With zero width or height nothing is regenerated, so the base matrix and _viewQuad keep
        ' their earlier values (_viewQuad is Nothing if this never got past here).
        If _bounds.Height = 0 Or _bounds.Width = 0 Then
            Return
        End If

        MyBase.GenerateMatrix()
        ' Each screen edge becomes a model-2D coordinate by removing the matrix offset and
        ' dividing by the scale: with Left = 0, OffsetX = 100 and Scale = 2, leftBound is (0 -
        ' 100) / 2 = -50.
        Dim leftBound As Single = (_bounds.Left - MyBase._matrix.OffsetX) / MyBase._viewport.Scale
        Dim topBound As Single = (_bounds.Top - MyBase._matrix.OffsetY) / MyBase._viewport.Scale
        Dim rightBound As Single = (_bounds.Right - MyBase._matrix.OffsetX) / MyBase._viewport.Scale
        Dim bottomBound As Single = (_bounds.Bottom - MyBase._matrix.OffsetY) / MyBase._viewport.Scale
        ' The screen-space y values are negated to form the section's z, and the inverse matrix
        ' then lifts each corner from the plane (y = 0) into world space.
        Dim topLeft As Point3 = New Point3(leftBound, 0, -topBound).transform(_inverseTransform)
        Dim topRight As Point3 = New Point3(rightBound, 0, -topBound).transform(_inverseTransform)
        Dim bottomRight As Point3 = New Point3(rightBound, 0, -bottomBound).transform(_inverseTransform)
        Dim bottomLeft As Point3 = New Point3(leftBound, 0, -bottomBound).transform(_inverseTransform)
        ' ShowScaleOverlay relies on this order: index 0 is top-left and index 3 is bottom-left,
        ' so their z values span the visible elevations.
        _viewQuad = New Point3() {topLeft, topRight, bottomRight, bottomLeft}
    End Sub

    Public Function To2d(ByVal point As Point3) As PointF
        ' A null point maps to PointF.Empty, so it lands at the 2D origin instead of raising an
        ' error.
        If point IsNot Nothing Then
            Dim result As Point3 = Point3Extensions.transform(point, _transform)
            Return New PointF(result.x, result.z)
        End If
        Return PointF.Empty
    End Function

    Public Function To2d(ByVal vector As Vector3) As VectorF
        ' A null vector maps to VectorF.Empty, matching the point overload.
        If vector IsNot Nothing Then
            Dim vector2 As Vector3 = vector.transform(_transform)
            Return New VectorF(vector2.x, vector2.z)
        End If
        Return VectorF.Empty()
    End Function

    Public Function To2d(ByVal points3d As IEnumerable(Of Point3)) As PointF()
        ' Nothing or an empty sequence gives a zero-length array (upper bound -1), never Nothing.
        If points3d Is Nothing OrElse points3d.Count = 0 Then
            Return New PointF(-1) {}
        End If

        ' Output index i matches input element i, and each result keeps x and z and drops y.
        Dim points2d As PointF() = New PointF(points3d.Count - 1) {}
        Dim lastIndex As Integer = points3d.Count - 1
        For i As Integer = 0 To lastIndex
            Dim result As Point3 = points3d(i).transform(_transform)
            points2d(i) = New PointF(result.x, result.z)
        Next

        Return points2d
    End Function

    Public Function To2d(points3d As List(Of Point3)) As List(Of PointF)
        ' Keeps the input order and gives one output point per input point; an empty list gives an
        ' empty list.
        Dim points2d As New List(Of PointF)()
        For Each point3d As Point3 In points3d
            Dim result As Point3 = point3d.transform(_transform)
            points2d.Add(New PointF(result.x, result.z))
        Next

        Return points2d
    End Function

    Protected Sub DrawText(ByVal g As Graphics, ByVal origin As PointF, ByVal text As String, ByVal txtfont As Font, ByVal txtColor As Color)
        ' The origin is a model-2D point, so it goes through the base matrix to screen pixels
        ' first.
        Dim screenPoints As PointF() = New PointF() {origin}
        MyBase._matrix.TransformPoints(screenPoints)
        Dim location As PointF = screenPoints(0)
        Dim textSize As SizeF = g.MeasureString(text, txtfont)
        ' The text and its optional white box are both centred on the point by shifting them half
        ' the measured size left and up.
        If Not TextBackgroundTransparent Then
            Using backBrush As SolidBrush = New SolidBrush(Color.White)
                g.FillRectangle(backBrush, New RectangleF(New PointF(location.X - textSize.Width / 2.0F, location.Y - textSize.Height / 2.0F), textSize))
            End Using
        End If

        Using textBrush As SolidBrush = New SolidBrush(txtColor)
            g.DrawString(text, txtfont, textBrush, New PointF(location.X - textSize.Width / 2.0F, location.Y - textSize.Height / 2.0F))
        End Using
    End Sub

    Public Sub DrawSliceRenderers(ByVal g As Graphics)
        ' The slice was cut when Meshes was set; here it is only drawn with the current screen
        ' matrix.
        _meshSliceRenderer.Draw(g, MyBase._matrix)
    End Sub

    Public Sub DrawPolylinesRenderers(ByVal g As Graphics)
        ' A separate rendering viewport is built from this control's screen bounds, scale and
        ' centre, because the polylines renderer takes a viewport rather than the matrix.
        Dim rv As UUBase.Rendering.Viewport = New UUBase.Rendering.Viewport(Viewport.ScreenBounds)
        rv.Scale = Viewport.Scale
        rv.Center = Viewport.Center
        _polylinesRenderer.Draw(g, rv, _plane, True)
    End Sub

    Public Sub DrawPointRenderers(ByVal g As Graphics)
        ' Returns quietly when the points renderer or the viewport is missing; unlike the
        ' polylines path, this one gets its viewport from GetRenderingViewport.
        If _pointsProjectionRenderer Is Nothing Then
            Return
        End If

        If Me.Viewport Is Nothing Then
            Return
        End If

        Dim pointsViewport As UUBase.Rendering.Viewport = Me.Viewport.GetRenderingViewport()
        _pointsProjectionRenderer.Draw(g, pointsViewport, _plane, True)
    End Sub

    Public Sub DrawBlockModelRenderer(ByVal g As Graphics)
        ' Draws the block model whatever ShowBlockModelSlice says; Draw checks that flag itself
        ' and calls the renderer directly.
        _blockModelRenderer.Draw(g, MyBase._matrix, _plane, Font, MyBase._viewport)
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal focused As Boolean)
        ' The matrix is built on the first draw; if the bounds are still zero it stays unset and
        ' the whole draw below is skipped.
        If MyBase._viewport Is Nothing Then
            GenerateMatrix()
        End If

        If MyBase._matrix IsNot Nothing Then
            ' The caller's clip is saved so the layers can be cut to this renderer's bounds and
            ' the clip can be put back afterwards.
            Dim clip As Region = g.Clip
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.IntersectClip(MyBase._bounds)

            ' Display BlockModel
            If ShowBlockModelSlice AndAlso _blockModelRenderer IsNot Nothing Then
                ' Drawn first, so meshes, polylines and points paint over it.
                _blockModelRenderer.Draw(g, MyBase._matrix, _plane, Font, MyBase._viewport)
            End If

            ' Back-to-front order: mesh slices, polylines, points, then the subclass hook, so
            ' Render output sits above the built-in layers.
            DrawSliceRenderers(g)
            DrawPolylinesRenderers(g)
            DrawPointRenderers(g)
            Render(g, focused)
            ' Text and compass come last so they stay readable over all geometry.
            If ShowText Then
                For Each item As Tuple(Of PointF, String) In _text
                    DrawText(g, item.Item1, item.Item2, Font, Color.Black)
                Next
            End If

            If ShowCompass Then
                ShowCompass2(g)
            End If

            ' Restored before the base draw, so MyBase.Draw is not limited to _bounds; the saved
            ' region is disposed once it has been put back.
            g.Clip = clip
            clip.Dispose()
            MyBase.Draw(g, focused)
        End If
    End Sub

    Protected Sub ShowScaleOverlay(ByVal g As Graphics)
        ' Callers must have run GenerateMatrix so _viewQuad is set; a value differs from itself
        ' only when it is NaN, so this exits when either left-hand corner has no valid elevation.
        If _viewQuad(0).z <> _viewQuad(0).z OrElse _viewQuad(3).z <> _viewQuad(3).z Then
            Exit Sub
        End If

        ' The elevations come from the top-left and bottom-left corners and are scaled by
        ' ScaleMultipler, so ticks and labels share those scaled units.
        Dim minElevation As Double = System.Math.Min(_viewQuad(0).z, _viewQuad(3).z) * ScaleMultipler
        Dim span As Double = System.Math.Abs(_viewQuad(0).z - _viewQuad(3).z) * ScaleMultipler
        If span < 0.0001 Then
            Exit Sub
        End If

        ' The decade is chosen so that about 1.8 to 17.8 major steps fit the span: for span 50,
        ' log10 gives 1.70, minus 0.25 gives 1.45 and floor gives 1, so the major step is 10, the
        ' minor step is 1 and labels have no decimals.
        Dim decade As Double = System.Math.Floor(System.Math.Log10(span) - 0.25)
        Dim minorStep As Double = System.Math.Pow(10.0, decade - 1.0)
        Dim majorStep As Double = System.Math.Pow(10.0, decade)
        Dim decimals As Integer = System.Math.Max(0, CInt(-decade))
        ' Too many minor ticks doubles the step: here 50 / 1 = 50 > 40, so minor ticks fall every
        ' 2 units, and since the major step is then five minor steps, majors still land on ticks.
        If span / minorStep > 40.0 Then
            minorStep *= 2.0
        End If

        ' The first tick is the smallest multiple of the minor step at or above the lowest
        ' elevation: with minElevation 100 and step 2, ticks run 100, 102 and so on up to 150.
        Dim firstTick As Double = System.Math.Ceiling(minElevation / minorStep) * minorStep
        If minorStep < 0.000001 Then
            Exit Sub
        End If

        Using scaleBrush As New SolidBrush(ScaleColor)
            Using scalePen As New Pen(scaleBrush)
                For tickValue As Double = firstTick To minElevation + span Step minorStep
                    ' A tick counts as major when it is within 0.00001 of a whole multiple of
                    ' majorStep, which absorbs floating error from the loop's repeated additions;
                    ' in the example the majors are 100, 110 and so on up to 150.
                    Dim isMajor As Boolean = System.Math.Abs(tickValue / majorStep - System.Math.Round(tickValue / majorStep)) < 0.00001
                    ' Rounding to decimals digits (0 once the decade is 1 or more) keeps that same
                    ' error out of the label text.
                    Dim s As String = System.Math.Round(tickValue, decimals).ToString()
                    Dim labelSize As SizeF = g.MeasureString(s, Me.Font)
                    ' The lowest elevation maps to the bottom of the bounds and the highest to the
                    ' top. With minElevation = 100 and span = 50, the value 125 lands halfway up.
                    Dim y As Single = Me._bounds.Y + CSng(Me._bounds.Height * (1.0 - (tickValue - minElevation) / span))
                    ' Major ticks are 10 pixels long and minor ticks 5, drawn in from the left
                    ' edge; only majors get a label, placed just right of the tick and centred on
                    ' it vertically.
                    g.DrawSafeLine(scalePen, Me._bounds.X, y, Me._bounds.X + (If(isMajor, 10, 5)), y)
                    If isMajor Then
                        g.DrawString(s, Me.Font, scaleBrush, Me._bounds.X + 10, y - labelSize.Height / 2.0F)
                    End If
                Next
            End Using
        End Using
    End Sub

    Private Sub ShowCompass2(ByVal g As Graphics)
        Dim centre As PointF

        ' Each choice insets the centre 4 pixels from the edges plus a radius of CompassScale *
        ' 12: with CompassScale 1, bounds X 0 and Bottom 400, BottomLeft gives (16, 384); any
        ' other value falls back to BottomLeft.
        Select Case CompassLocation
            Case CompassLocationChoices.BottomLeft
                centre = New PointF(_bounds.X + 4 + CompassScale * 12, _bounds.Bottom - 4 - CompassScale * 12)
            Case CompassLocationChoices.BottomCenter
                centre = New PointF(_bounds.X + _bounds.Width / 2, _bounds.Bottom - 4 - CompassScale * 12)
            Case CompassLocationChoices.BottomRight
                centre = New PointF(_bounds.X + _bounds.Width - 4 - CompassScale * 12, _bounds.Bottom - 4 - CompassScale * 12)
            Case CompassLocationChoices.TopLeft
                centre = New PointF(_bounds.X + 4 + CompassScale * 12, _bounds.Top + 4 + CompassScale * 12)
            Case CompassLocationChoices.TopCenter
                centre = New PointF(_bounds.X + _bounds.Width / 2, _bounds.Top + 4 + CompassScale * 12)
            Case CompassLocationChoices.TopRight
                centre = New PointF(_bounds.X + _bounds.Width - 4 - CompassScale * 12, _bounds.Top + 4 + CompassScale * 12)
            Case CompassLocationChoices.LeftCenter
                centre = New PointF(_bounds.X + 4 + CompassScale * 12, (_bounds.Top + _bounds.Bottom) / 2)
            Case CompassLocationChoices.RightCenter
                centre = New PointF(_bounds.X + _bounds.Width - 4 - CompassScale * 12, (_bounds.Top + _bounds.Bottom) / 2)
            Case Else
                centre = New PointF(_bounds.X + 4 + CompassScale * 12, _bounds.Bottom - 4 - CompassScale * 12)
        End Select

        Dim axis As VectorF
        ' North is found on screen by projecting the origin and one unit north into the section
        ' and then through the viewport matrix; their normalised difference is the arrow's
        ' direction.
        Dim pntArr() As PointF = New PointF() {Me.To2d(Point3.Origin + Vector3.North), Me.To2d(Point3.Origin)}
        _viewport.Matrix.TransformPoints(pntArr)

        axis = VectorF.FromDifferenceOf(pntArr(0), pntArr(1)).Norm

        Using arrowPen As New Pen(CompassColor, CompassScale * 2)
            arrowPen.CustomEndCap = New AdjustableArrowCap(3, 3, True)
            ' The arrow runs from 8 times CompassScale behind the centre to 12 ahead of it along
            ' north, ending in a filled arrow cap, and the cross bar spans 4 times CompassScale
            ' each way across it.
            g.DrawSafeLine(arrowPen, centre - CompassScale * 8 * axis, centre + CompassScale * 12 * axis)
        End Using
        Using crossPen As New Pen(CompassColor, CompassScale * 2)
            g.DrawSafeLine(crossPen, centre - CompassScale * 4 * axis.Perp, centre + CompassScale * 4 * axis.Perp)
        End Using
    End Sub

    Protected Sub ShowGridOverlay(ByVal g As Graphics, ByVal grid_display_settings As GridDisplaySettings)
        ' Nothing is drawn unless settings exist and ShowGridLines is on; each axis then has its
        ' own switch.
        If grid_display_settings IsNot Nothing AndAlso grid_display_settings.ShowGridLines Then
            Dim X As Double
            Dim Y As Double
            Dim width As Double
            Dim height As Double

            ' The grid is laid out in world x and y over the box around the view corners, scaled
            ' by ScaleMultipler, and each line is drawn at world z = 0.
            Dim viewBounds As Tuple(Of Point3, Point3) = _viewQuad.boundingBox()
            X = viewBounds.Item1.x * ScaleMultipler
            width = viewBounds.Item2.x * ScaleMultipler - X
            Y = viewBounds.Item1.y * ScaleMultipler
            height = viewBounds.Item2.y * ScaleMultipler - Y
            ' Steps follow the scale overlay's rule but use the smaller side: width 500 and height
            ' 300 give floor(log10(300) - 0.25) = floor(2.23) = 2, so major 100 and minor 10, and
            ' since 500 / 10 = 50 > 40 the minor step becomes 20.
            Dim decade As Double = System.Math.Floor(System.Math.Log10(System.Math.Min(width, height)) - 0.25)
            ' A zero side gives log10(0) = negative infinity; the decade is then set to 1, giving
            ' minor 1 and major 10.
            If Double.IsInfinity(decade) Then
                decade = 1.0
            End If

            Dim minorStep As Double = System.Math.Pow(10.0, decade - 1.0)
            Dim majorStep As Double = System.Math.Pow(10.0, decade)
            If System.Math.Max(width, height) / minorStep > 40 Then
                minorStep = minorStep * 2
            End If

            If grid_display_settings.XAxisDisplaySettings.ShowAxis Then
                ' Manual steps are multiplied by ScaleMultipler so they match the scaled box
                ' coordinates.
                Dim xMinorStep As Double = If(grid_display_settings.XAxisDisplaySettings.AutomaticStepSize, minorStep, grid_display_settings.XAxisDisplaySettings.StepSize * ScaleMultipler)
                Dim xMajorStep As Double = If(grid_display_settings.XAxisDisplaySettings.AutomaticStepSize, majorStep, grid_display_settings.XAxisDisplaySettings.MajorStep * ScaleMultipler)
                Dim xRounding As New Rounding(Rounding.RoundingOptions.Round, grid_display_settings.XAxisDisplaySettings.LabelRounding)
                ' Exiting here ends the whole method, so an automatic minor step under 0.000001
                ' leaves both axes undrawn.
                If minorStep < 0.000001 Then
                    Exit Sub
                End If

                Using minorPen As New Pen(grid_display_settings.XAxisDisplaySettings.MinorLineStyle.Color, grid_display_settings.XAxisDisplaySettings.MinorLineStyle.Thickness) With {
                    .DashStyle = grid_display_settings.XAxisDisplaySettings.MinorLineStyle.DashStyle
                }
                    Using majorPen As New Pen(grid_display_settings.XAxisDisplaySettings.MajorLineStyle.Color, grid_display_settings.XAxisDisplaySettings.MajorLineStyle.Thickness) With {
                        .DashStyle = grid_display_settings.XAxisDisplaySettings.MajorLineStyle.DashStyle
                    }
                        If width > 0.0001 Then
                            If grid_display_settings.XAxisDisplaySettings.ShowMinorGridLines Then
                                ' Lines start at the first multiple of the step at or above the
                                ' box's low x. Each is divided back by ScaleMultipler, runs at
                                ' world z = 0 from the box's low y to its high y, and goes through
                                ' To2d and then the screen matrix.
                                For xMinor As Double = System.Math.Ceiling(X / xMinorStep) * xMinorStep To X + width Step xMinorStep
                                    Dim minorLine As PointF() = New PointF() {To2d(New Point3(xMinor / ScaleMultipler, Y / ScaleMultipler, 0)), To2d(New Point3(xMinor / ScaleMultipler, (Y + height) / ScaleMultipler, 0))}
                                    MyBase._matrix.TransformPoints(minorLine)
                                    g.DrawSafeLine(minorPen, minorLine(0), minorLine(1))
                                Next
                            End If

                            For xMajor As Double = System.Math.Ceiling(X / xMajorStep) * xMajorStep To X + width Step xMajorStep
                                Dim majorLine As PointF() = New PointF() {To2d(New Point3(xMajor / ScaleMultipler, Y / ScaleMultipler, 0)), To2d(New Point3(xMajor / ScaleMultipler, (Y + height) / ScaleMultipler, 0))}
                                MyBase._matrix.TransformPoints(majorLine)
                                If grid_display_settings.XAxisDisplaySettings.ShowGridLabels Then
                                    ' Without NoRounding, the label uses the axis rounding setting
                                    ' formatted for the current culture.
                                    Dim str As String = If(grid_display_settings.XAxisDisplaySettings.NoRounding, xMajor.ToString, xRounding.RoundToString(xMajor, False, Globalization.CultureInfo.CurrentCulture))
                                    If Not String.IsNullOrEmpty(grid_display_settings.XAxisDisplaySettings.LabelPrefix) Then
                                        str = String.Format("{0}{1}", grid_display_settings.XAxisDisplaySettings.LabelPrefix, str)
                                    End If

                                    If Not String.IsNullOrEmpty(grid_display_settings.XAxisDisplaySettings.LabelSuffix) Then
                                        str = String.Format("{0}{1}", str, grid_display_settings.XAxisDisplaySettings.LabelSuffix)
                                    End If

                                    ' The label is placed where the projected line crosses the
                                    ' renderer's edges, not at a world position.
                                    DrawLabel(New LineSegmentF(majorLine(0), majorLine(1)), str, g, grid_display_settings.XAxisDisplaySettings)
                                End If

                                If grid_display_settings.XAxisDisplaySettings.ShowMajorGridLines Then
                                    g.DrawSafeLine(majorPen, majorLine(0), majorLine(1))
                                End If
                            Next
                        End If
                    End Using
                End Using
            End If

            ' The Y axis repeats the X axis logic with lines of constant world y running across
            ' the box's full width.
            If grid_display_settings.YAxisDisplaySettings.ShowAxis Then
                Dim yMinorStep As Double = If(grid_display_settings.YAxisDisplaySettings.AutomaticStepSize, minorStep, grid_display_settings.YAxisDisplaySettings.StepSize * ScaleMultipler)
                Dim yMajorStep As Double = If(grid_display_settings.YAxisDisplaySettings.AutomaticStepSize, majorStep, grid_display_settings.YAxisDisplaySettings.MajorStep * ScaleMultipler)
                Dim yRounding As New Rounding(Rounding.RoundingOptions.Round, grid_display_settings.YAxisDisplaySettings.LabelRounding)
                Using minorPen2 As New Pen(grid_display_settings.YAxisDisplaySettings.MinorLineStyle.Color, grid_display_settings.YAxisDisplaySettings.MinorLineStyle.Thickness) With {
                    .DashStyle = grid_display_settings.YAxisDisplaySettings.MinorLineStyle.DashStyle
                }
                    Using majorPen2 As New Pen(grid_display_settings.YAxisDisplaySettings.MajorLineStyle.Color, grid_display_settings.YAxisDisplaySettings.MajorLineStyle.Thickness) With {
                        .DashStyle = grid_display_settings.YAxisDisplaySettings.MajorLineStyle.DashStyle
                    }
                        If height > 0.0001 Then
                            If grid_display_settings.YAxisDisplaySettings.ShowMinorGridLines Then
                                For yMinor As Double = System.Math.Ceiling(Y / yMinorStep) * yMinorStep To Y + height Step yMinorStep
                                    Dim minorLine2 As PointF() = New PointF() {To2d(New Point3(X / ScaleMultipler, yMinor / ScaleMultipler, 0)), To2d(New Point3((X + width) / ScaleMultipler, yMinor / ScaleMultipler, 0))}
                                    MyBase._matrix.TransformPoints(minorLine2)
                                    g.DrawSafeLine(minorPen2, minorLine2(0), minorLine2(1))
                                Next
                            End If

                            For yMajor As Double = System.Math.Ceiling(Y / yMajorStep) * yMajorStep To Y + height Step yMajorStep
                                Dim majorLine2 As PointF() = New PointF() {To2d(New Point3(X / ScaleMultipler, yMajor / ScaleMultipler, 0)), To2d(New Point3((X + width) / ScaleMultipler, yMajor / ScaleMultipler, 0))}
                                MyBase._matrix.TransformPoints(majorLine2)
                                If grid_display_settings.YAxisDisplaySettings.ShowGridLabels Then
                                    Dim str As String = If(grid_display_settings.YAxisDisplaySettings.NoRounding, yMajor.ToString, yRounding.RoundToString(yMajor, False, Globalization.CultureInfo.CurrentCulture))
                                    If Not String.IsNullOrEmpty(grid_display_settings.YAxisDisplaySettings.LabelPrefix) Then
                                        str = String.Format("{0}{1}", grid_display_settings.YAxisDisplaySettings.LabelPrefix, str)
                                    End If

                                    If Not String.IsNullOrEmpty(grid_display_settings.YAxisDisplaySettings.LabelSuffix) Then
                                        str = String.Format("{0}{1}", str, grid_display_settings.YAxisDisplaySettings.LabelSuffix)
                                    End If

                                    DrawLabel(New LineSegmentF(majorLine2(0), majorLine2(1)), str, g, grid_display_settings.YAxisDisplaySettings)
                                End If

                                If grid_display_settings.YAxisDisplaySettings.ShowMajorGridLines Then
                                    g.DrawSafeLine(majorPen2, majorLine2(0), majorLine2(1))
                                End If
                            Next
                        End If
                    End Using
                End Using
            End If
        End If
    End Sub

    Private Sub DrawLabel(lineSeg As LineSegmentF, label As String, g As Graphics, settings As AxisDisplaySettings)
        ' The four edges of the bounds become segments, and a major line's crossings with them
        ' anchor its labels.
        Dim labelSize As SizeF = g.MeasureString(label, Font)
        Dim textStyle As TextStyle = settings.LabelTextStyle
        Dim labelBrush As New SolidBrush(textStyle.TextColor)
        Dim topEdge As LineSegmentF = New LineSegmentF(New PointF(_bounds.Left, _bounds.Top), New PointF(_bounds.Right, _bounds.Top))
        Dim leftEdge As LineSegmentF = New LineSegmentF(New PointF(_bounds.Left, _bounds.Top), New PointF(_bounds.Left, _bounds.Bottom))
        Dim bottomEdge As LineSegmentF = New LineSegmentF(New PointF(_bounds.Left, _bounds.Bottom), New PointF(_bounds.Right, _bounds.Bottom))
        Dim rightEdge As LineSegmentF = New LineSegmentF(New PointF(_bounds.Right, _bounds.Top), New PointF(_bounds.Right, _bounds.Bottom))
        Dim lineVector As VectorF = lineSeg.Vector
        Dim direction As VectorF = lineVector.Norm()
        ' Flipping the direction so it points down the screen makes the result the same whichever
        ' end of the line came first.
        If direction.Y < 0 Then
            direction = (-1 * direction)
        End If

        ' Each label spans its measured width plus 50 pixels along the line.
        Dim offset As VectorF = (labelSize.Width + 50) * direction
        ' Steep lines, more down than across, are labelled where they cross the top and bottom
        ' edges. Because the offset points down, both label spans then reach from the edge into
        ' the bounds.
        If direction.Y > System.Math.Abs(direction.X) Then
            Dim intersection As PointF = Intersections.GetLineSegFLineSegFContinousIntersection(lineSeg, topEdge)
            ' A NaN x marks no crossing with that edge, and that label is skipped.
            If Not Single.IsNaN(intersection.X) Then
                Aegis.GDIHelper.DrawTextAlongLine(g, New PointF() {New PointF(intersection.X + offset.X, intersection.Y + offset.Y), intersection}, label, textStyle.TextFont, -settings.TextOffsetFromLine, settings.TextAlignment, labelBrush, settings.TextOffsetAlongLine)
            End If

            intersection = Intersections.GetLineSegFLineSegFContinousIntersection(lineSeg, bottomEdge)
            If Not Single.IsNaN(intersection.X) Then
                Aegis.GDIHelper.DrawTextAlongLine(g, New PointF() {intersection, New PointF(intersection.X - offset.X, intersection.Y - offset.Y)}, label, textStyle.TextFont, settings.TextOffsetFromLine, settings.TextAlignment, labelBrush, -settings.TextOffsetAlongLine)
            End If

            ' The brush is not in a Using block, so it is disposed by hand on both return paths.
            labelBrush.Dispose()
            Return
        End If

        ' After this step the offset never points right: a down-right direction is reversed and a
        ' down-left one already points left. So crossing - offset at the left edge and crossing +
        ' offset at the right edge both lie inside the bounds.
        If direction.X >= 0 AndAlso direction.Y >= 0 Then
            offset = (labelSize.Width + 50) * New VectorF(direction.X * -1, direction.Y * -1)
        End If

        Dim crossing As PointF = Intersections.GetLineSegFLineSegFContinousIntersection(lineSeg, leftEdge)
        If Not Single.IsNaN(crossing.X) Then
            Aegis.GDIHelper.DrawTextAlongLine(g, New PointF() {crossing, New PointF(crossing.X - offset.X, crossing.Y - offset.Y)}, label, textStyle.TextFont, -settings.TextOffsetFromLine, settings.TextAlignment, labelBrush, -settings.TextOffsetAlongLine)
        End If

        crossing = Intersections.GetLineSegFLineSegFContinousIntersection(lineSeg, rightEdge)
        If Not Single.IsNaN(crossing.X) Then
            Aegis.GDIHelper.DrawTextAlongLine(g, New PointF() {New PointF(crossing.X + offset.X, crossing.Y + offset.Y), crossing}, label, textStyle.TextFont, settings.TextOffsetFromLine, settings.TextAlignment, labelBrush, settings.TextOffsetAlongLine)
        End If
        labelBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Choices held by the OverlayGrid property.
    ''' </summary>
    Public Enum GridOverlyType
        None
        ElevationGrid
        PlanGrid
    End Enum

    ''' <summary>
    ''' Compass placements; ShowCompass2 turns each one into a centre point inside the bounds.
    ''' </summary>
    Public Enum CompassLocationChoices
        BottomLeft
        BottomCenter
        BottomRight
        TopLeft
        TopCenter
        TopRight
        LeftCenter
        RightCenter
    End Enum

End Class
