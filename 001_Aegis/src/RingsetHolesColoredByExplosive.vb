' Draws each hole of a ringset as a filled, outlined circle whose fill comes from the explosives
' of the hole's charges. Draw walks every ring's holes, then its slot's holes, and passes each to
' DrawHole. DrawHole finds the hole's screen centre and radius in
' RingsetHolesScreenElement.HoleCenters, picks a fill by Settings.ExplosiveHoleDrawingMode, and
' then strokes the outline. The Proportional mode splits the circle into one pie slice per charge,
' while the Elevation mode uses the charge where the drawing plane cuts the hole's polyline. The
' screen element must already hold the Ringset and the hole centres when Draw runs, and any change
' to Settings invalidates the item so it is redrawn.
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports calmeZo.Utilities.Extensions.SystemGraphics

''' <summary>
''' 销药区分颜色显示孔
''' </summary>
Public Class RingsetHolesColoredByExplosive
    Inherits Rendering.SceneItem

    ''' <summary>
    ''' Property name raised through OnPropertyChanged whenever a different settings object is
    ''' assigned.
    ''' </summary>
    Public Const PI_SETTINGS As String = "Settings"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' 实体绘制设置
    ''' </summary>   
    Private VSettings As RingsetHolesColoredByExplosiveDrawingSettings

    Public Property Settings As RingsetHolesColoredByExplosiveDrawingSettings
        Get
            ' Creation goes through the setter, so the first read also attaches the invalidation
            ' handler and raises the property change.
            If VSettings Is Nothing Then Me.Settings = New RingsetHolesColoredByExplosiveDrawingSettings
            Return VSettings
        End Get
        Set(ByVal value As RingsetHolesColoredByExplosiveDrawingSettings)
            ' Reassigning the same instance returns early, so no second PropertyChanged handler is
            ' attached to it.
            If Equals(value, VSettings) Then Return
            VSettings = value
            If VSettings IsNot Nothing Then
                ' Any property change on the settings object invalidates this scene item, which
                ' triggers a redraw.
                AddHandler VSettings.PropertyChanged, Sub() OnSceneItemInvalidated()
            End If
            OnPropertyChanged(PI_SETTINGS)
        End Set
    End Property

    Private VRingsetHolesScreenElement As HolesScreenElement

    ''' <summary>
    ''' 孔绘制屏幕元素，用于从空中坐标系将实体转换为屏幕坐标系中。
    ''' 这一属性在Draw方法调用时间更新
    ''' </summary>
    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            ' Created on first read, so the getter never returns Nothing even after Nothing has
            ' been assigned.
            If VRingsetHolesScreenElement Is Nothing Then
                VRingsetHolesScreenElement = New HolesScreenElement
            End If
            Return VRingsetHolesScreenElement
        End Get
        Set(ByVal value As HolesScreenElement)
            If value IsNot VRingsetHolesScreenElement Then
                VRingsetHolesScreenElement = value
            End If
        End Set
    End Property

    Public Overrides Sub Draw(ByVal g As Drawing.Graphics, ByVal viewport As Viewport, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal base_units As Boolean)
        If g Is Nothing OrElse viewport Is Nothing OrElse RingsetHolesScreenElement Is Nothing Then Return
        If RingsetHolesScreenElement.Ringset Is Nothing Then Return

        'Ringset
        Dim EachRing As RingEntity
        ' Ring holes are drawn before slot holes, so slot holes paint over any ring holes they
        ' overlap.
        For Each EachRing In RingsetHolesScreenElement.Ringset.RingEntities
            If EachRing.Ring Is Nothing Then
                Continue For
            End If
            For Each EachHole In EachRing.Ring.Holes
                DrawHole(EachHole, g, plane, viewport)
            Next
            'SLOT
            If EachRing.Ring.Slot IsNot Nothing Then
                For Each EachHole In EachRing.Ring.Slot.Holes
                    DrawHole(EachHole, g, plane, viewport)
                Next
            End If
        Next

    End Sub

    Private Sub DrawHole(ByVal hole As Hole, ByVal g As Graphics, ByVal plane As CoordinatePlane3, ByVal viewport As Viewport)
        ' The flag is True for a hole with no charges or one listed as unavailable, and such holes
        ' are skipped entirely unless ShowDisabledHoles is set.
        Dim draw_hole_is_available As Boolean = hole.Charges.Count = 0 OrElse RingsetHolesScreenElement.GetUnavailableHoles().Contains(hole) '不可用允许不显示//添加无药孔
        If draw_hole_is_available AndAlso Not Settings.ShowDisabledHoles Then Exit Sub


        Dim sh0 As ScreenHole = Nothing
        ' A hole with no entry in HoleCenters, or with a Nothing entry, has no screen position and
        ' is not drawn.
        If RingsetHolesScreenElement.HoleCenters.ContainsKey(hole) Then
            sh0 = RingsetHolesScreenElement.HoleCenters(hole)
            If sh0 Is Nothing Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        Dim ellipse_bounds As RectangleF
        With sh0.CenterPoint
            ' The bounds form a square around the centre with side 2*Radius; for example, centre
            ' (100,50) and radius 5 give a 10x10 box at (95,45).
            ellipse_bounds = New RectangleF(New PointF(.X - sh0.Radius, .Y - sh0.Radius), New SizeF(2 * sh0.Radius, 2 * sh0.Radius))
        End With

        ' Any other drawing mode paints no fill, only the outline.
        Select Case Settings.ExplosiveHoleDrawingMode
            Case RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle.Proportional
                DrawHoleBackground(g, ellipse_bounds, hole)
            Case RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle.Elevation
                DrawElevatedHole(g, ellipse_bounds, hole, plane)
        End Select

        Dim outline As LineStyle2
        Dim holeOutline As LineStyle2 = Settings.UnavailableHoleStyle.Outline
        Dim explosiveHole As LineStyle2 = Settings.ExplosiveHoleOutline

        ' Holes with no charges or marked unavailable use the unavailable outline style, and every
        ' other hole uses the explosive outline.
        If draw_hole_is_available Then
            outline = holeOutline
        Else
            outline = explosiveHole
        End If

        ' Line thickness scales with the viewport; for example, Scale 200 and Thickness 1 give a
        ' 2-pixel pen. Inset alignment keeps the stroke inside the ellipse bounds.
        Dim penThickness As Single = 0.01F * viewport.Scale * outline.Thickness
        Using outlinePen As New Pen(outline.Color, penThickness)
            outlinePen.DashStyle = outline.DashStyle
            outlinePen.Alignment = Drawing.Drawing2D.PenAlignment.Inset
            g.DrawSafeEllipse(outlinePen, ellipse_bounds)
        End Using
    End Sub

    Private Sub DrawElevatedHole(ByVal g As Graphics, ByVal ellipse_bounds As RectangleF, ByVal hole As Hole, ByVal plane As CoordinatePlane3)
        If hole Is Nothing OrElse g Is Nothing Then Exit Sub

        ' A hole with no charges keeps the unavailable background colour.
        Dim holeIsAvailable As Boolean = hole.Charges.Count > 0
        Dim bgColor As Color = Settings.UnavailableHoleStyle.BackgroundColor
        If holeIsAvailable Then
            If hole.Charges.Count = 1 Then
                ' The alpha channel is the opacity setting times 255; for example, 0.5 gives
                ' CInt(127.5) = 128 under banker's rounding.
                bgColor = Color.FromArgb(CInt(Settings.ExplosiveHoleBackgroundOpacity * 255), hole.Charges(0).Explosive.Color)
            Else
                ' A transparent colour stays transparent; otherwise only the colour's RGB is kept,
                ' and its alpha is replaced by the opacity setting.
                Dim spaceColor As Color = HoleExp2Holespace2(hole, plane)
                If spaceColor.A = 0 Then
                    bgColor = Color.Transparent
                Else
                    bgColor = Color.FromArgb(CInt(Settings.ExplosiveHoleBackgroundOpacity * 255), spaceColor)
                End If
            End If
        End If
        Using holeBackground As New SolidBrush(bgColor)
            g.FillEllipse(holeBackground, ellipse_bounds)
        End Using
    End Sub

    Private Sub DrawHoleBackground(ByVal g As Graphics, ByVal ellipse_bounds As RectangleF, ByVal hole As Hole)
        If hole Is Nothing OrElse g Is Nothing Then Exit Sub
        ' FillPie is given these integer bounds, rounded by CInt, while the ellipse fills keep the
        ' floating-point bounds.
        Dim ellipse_bounds_int As Rectangle = New Rectangle(CInt(ellipse_bounds.X), CInt(ellipse_bounds.Y), CInt(ellipse_bounds.Width), CInt(ellipse_bounds.Height))

        ' When a side rounds to zero, which happens for a radius below about 0.25, nothing is
        ' filled at all, not even a single-charge hole.
        If ellipse_bounds_int.Width = 0 OrElse ellipse_bounds_int.Height = 0 Then
            '不画圈
            Exit Sub
        End If

        If hole.Charges.Count > 0 Then
            Dim chargeCount As Integer = hole.Charges.Count
            If chargeCount = 1 Then
                Using explosiveBrush As New SolidBrush(Color.FromArgb(CInt(Settings.ExplosiveHoleBackgroundOpacity * 255), hole.Charges(0).Explosive.Color))
                    g.FillEllipse(explosiveBrush, ellipse_bounds)
                End Using
            Else
                ' Slices are equal and follow the order of Charges; for example, 3 charges give
                ' 120° slices starting at 0°, 120° and 240°, measured clockwise from the x axis as
                ' GDI+ does.
                Dim sweepAngle As Single = 360 / chargeCount
                For i As Integer = 0 To chargeCount - 1
                    Dim startAngle As Single = i * sweepAngle
                    Using explosiveBrush As New SolidBrush(Color.FromArgb(CInt(Settings.ExplosiveHoleBackgroundOpacity * 255), hole.Charges(i).Explosive.Color))
                        g.FillPie(explosiveBrush, ellipse_bounds_int, startAngle, sweepAngle)
                    End Using
                Next
            End If
        Else
            ' This branch is only reached for an uncharged hole that DrawHole let through because
            ' ShowDisabledHoles is set.
            Using unavailableBrush As New SolidBrush(Settings.UnavailableHoleStyle.BackgroundColor)
                g.FillEllipse(unavailableBrush, ellipse_bounds)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' 将孔空间中的炸药颜色转换成布孔空间的颜色
    ''' </summary>
    ''' <param name="hole"></param>
    ''' <param name="plane"></param>
    ''' <returns></returns>
    Private Function HoleExp2Holespace2(ByVal hole As Hole, ByVal plane As CoordinatePlane3) As Color
        ' Returns Transparent for a hole with no charges, and DrawElevatedHole then leaves such a
        ' fill transparent.
        If hole Is Nothing OrElse hole.Charges Is Nothing OrElse hole.Charges.Count = 0 Then Return Color.Transparent

        Dim newColor As Color
        '获取孔上的所有交点,如果只有一个则获取该炸药颜色
        Dim interptList As List(Of Point3) = Intersections.ContinuousPolylineIntersectionPoints(plane, hole.Polyline)
        ' The plane must cross the hole's polyline exactly once; no crossing or several crossings
        ' give Transparent.
        If interptList.Count <> 1 Then Return Color.Transparent
        Dim internptZ As Point3 = interptList(0)
        ' The crossing point is reduced to a single value that is compared with each charge's From
        ' and To. Both ends of the range are inclusive, so where two ranges touch, the first
        ' charge in the list wins.
        Dim distRange As Double = hole.Polyline.getProjectionComponent(internptZ)
        Dim chgOnIntrpt As Charge = hole.Charges.Where(Function(c) c.From <= distRange AndAlso c.To >= distRange).FirstOrDefault
        If chgOnIntrpt IsNot Nothing Then Return chgOnIntrpt.Explosive.Color
        '如果和任意一个炸药区间没有交点，则查询最近的点
        Dim minDist As Double = Double.PositiveInfinity
        Dim chgNearestPoint As Charge = Nothing
        For Each chg1 As Charge In hole.Charges
            Dim Dist1 As Double = chg1.chargePolyline.CalculateDistance(internptZ)
            If Dist1 < minDist Then
                minDist = Dist1
                chgNearestPoint = chg1
            End If
        Next
        ' A nearest charge with no explosive yields Transparent rather than a colour.
        If chgNearestPoint IsNot Nothing AndAlso chgNearestPoint.Explosive IsNot Nothing Then
            newColor = chgNearestPoint.Explosive.Color
        Else
            newColor = Color.Transparent
        End If

        Return newColor
    End Function

End Class
