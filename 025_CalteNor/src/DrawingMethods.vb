' Static GDI+ helpers that paint a soft drop shadow around a rectangle and fill panel backgrounds
' with three-stop vertical gradients. The shadow is made from one generated corner bitmap, turned
' a quarter turn between each of the four corner draws, plus four linear-gradient bands along the
' edges that fade outward to transparent. The three background methods differ only in their colour
' stops and in how the Blue one spans its gradient. License validation runs once in the shared
' constructor, before any drawing method can run.
Imports System.ComponentModel

<LicenseProvider(GetType(Licenser))> _
Public Class DrawingMethods

    ''' <summary>
    ''' A shared constructor runs before the first use of any shared member, so every drawing call
    ''' depends on this check passing; a failed validation surfaces as an exception from the type
    ''' initializer.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(DrawingMethods))
    End Sub

    Public Shared Sub DrawDropShadow(graphics As Graphics, bounds As Rectangle, size As Integer, shadowColor As Color)
        ' Empty or negative bounds draw nothing at all; a size of zero or less would make the
        ' Bitmap constructor in GenerateCornerShadowImage throw.
        If bounds.Width > 0 AndAlso bounds.Height > 0 Then
            ' The generated corner is the north-west piece: darkest at its bottom-right pixel,
            ' which touches the rectangle's top-left corner when drawn at (X - size, Y - size).
            Using corner As Bitmap = GenerateCornerShadowImage(size, shadowColor)
                graphics.DrawImage(corner, bounds.X - size, bounds.Y - size) 'NW

                ' Each Rotate90FlipNone turns the bitmap clockwise in place, moving the dark
                ' corner from bottom-right to bottom-left, then top-left, then top-right, so the
                ' NE, SE and SW draws must happen in exactly this order to line up with the
                ' rectangle's corners.
                corner.RotateFlip(RotateFlipType.Rotate90FlipNone)
                graphics.DrawImage(corner, bounds.Right, bounds.Y - size) 'NE

                corner.RotateFlip(RotateFlipType.Rotate90FlipNone)
                graphics.DrawImage(corner, bounds.Right, bounds.Bottom) 'SE

                corner.RotateFlip(RotateFlipType.Rotate90FlipNone)
                graphics.DrawImage(corner, bounds.X - size, bounds.Bottom) 'SW
            End Using

            ' Top band sits directly above the rectangle, e.g. bounds (10, 20, 100, 50) with size
            ' 5 gives (10, 15, 100, 5), and the vertical gradient darkens toward the rectangle's
            ' edge.
            Dim shadow_bounds As New Rectangle(bounds.X, bounds.Y - size, bounds.Width, size)
            Using gradient As New Drawing2D.LinearGradientBrush(shadow_bounds, Color.Transparent, shadowColor, Drawing2D.LinearGradientMode.Vertical)
                graphics.FillRectangle(gradient, shadow_bounds)
            End Using
            ' Moving down by Height + size puts the band at y = 70, which is bounds.Bottom; the
            ' colours are swapped so the dark side still touches the rectangle.
            shadow_bounds.Offset(0, bounds.Height + size)
            Using gradient As New Drawing2D.LinearGradientBrush(shadow_bounds, shadowColor, Color.Transparent, Drawing2D.LinearGradientMode.Vertical)
                graphics.FillRectangle(gradient, shadow_bounds)
            End Using

            ' Left band, e.g. (5, 20, 5, 50) for the example above; the offset of Width + size
            ' moves it to x = 110, which is bounds.Right, again with the colours reversed.
            Dim vertical_band As New Rectangle(bounds.X - size, bounds.Y, size, bounds.Height)
            Using gradient As New Drawing2D.LinearGradientBrush(vertical_band, Color.Transparent, shadowColor, Drawing2D.LinearGradientMode.Horizontal)
                graphics.FillRectangle(gradient, vertical_band)
            End Using
            vertical_band.Offset(bounds.Width + size, 0)
            Using gradient2 As New Drawing2D.LinearGradientBrush(vertical_band, shadowColor, Color.Transparent, Drawing2D.LinearGradientMode.Horizontal)
                graphics.FillRectangle(gradient2, vertical_band)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' The caller owns the returned bitmap and must dispose it, as DrawDropShadow does with its
    ''' Using block.
    ''' </summary>
    Private Shared Function GenerateCornerShadowImage(size As Integer, shadowColor As Color) As Bitmap
        Dim corner As New Bitmap(size, size)
        Using corner_graphics As Graphics = Graphics.FromImage(corner)

            Using path As New Drawing2D.GraphicsPath()
                ' The ellipse is twice the bitmap's size, so its centre falls on the bitmap's
                ' bottom-right corner and only its upper-left quarter lies inside, giving a
                ' quarter-circle fade of radius size; pixels outside the ellipse are left
                ' unpainted.
                path.AddEllipse(New Rectangle(0, 0, size * 2, size * 2))

                Using gradient As New Drawing2D.PathGradientBrush(path)
                    gradient.CenterColor = shadowColor
                    ' A single surround colour applies to every point of the ellipse boundary, so
                    ' the fade is the same in every direction.
                    gradient.SurroundColors = {Color.Transparent}

                    corner_graphics.FillRectangle(gradient, New Rectangle(0, 0, size, size))
                End Using
            End Using
        End Using
        Return corner
    End Function


    Public Shared Sub DrawClientPanelBackgroundDark(graphics As Graphics, bounds As Rectangle)
        Dim gradient As New Drawing2D.LinearGradientBrush(bounds, Color.Black, Color.White, Drawing2D.LinearGradientMode.Vertical)
        Try
            Dim blend As New Drawing2D.ColorBlend(3)
            blend.Positions(0) = 0.0F
            blend.Colors(0) = Color.FromArgb(79, 79, 79)
            blend.Positions(1) = 3 / 4.0F
            blend.Colors(1) = Color.FromArgb(55, 55, 55)
            blend.Positions(2) = 1.0F
            blend.Colors(2) = Color.FromArgb(10, 10, 10)
            ' Assigning InterpolationColors replaces the brush's two end colours with these three
            ' stops: the first at the top, the second at 75% of the height, the third at the
            ' bottom.
            gradient.InterpolationColors = blend
            graphics.FillRectangle(gradient, bounds)
        Finally
            ' The brush is disposed even if setting the blend or filling throws.
            If gradient IsNot Nothing Then
                DirectCast(gradient, IDisposable).Dispose()
            End If
        End Try
    End Sub

    Public Shared Sub DrawClientPanelBackgroundBlue(graphics As Graphics, bounds As Rectangle)
        ' Built from points starting one pixel above bounds.Y, so the gradient spans Height + 1
        ' pixels; with Y = 0 and Height 100 it runs from -1 to 100 and the middle stop falls at
        ' 74.75.
        Dim gradient As New Drawing2D.LinearGradientBrush(New Point(bounds.X, bounds.Y - 1), New Point(bounds.X, bounds.Bottom), Color.Black, Color.White)
        Try
            Dim blend As New Drawing2D.ColorBlend(3)
            blend.Positions(0) = 0.0F
            blend.Colors(0) = Color.FromArgb(163, 194, 234)
            blend.Positions(1) = 3 / 4.0F
            blend.Colors(1) = Color.FromArgb(86, 125, 176)
            blend.Positions(2) = 1.0F
            blend.Colors(2) = Color.FromArgb(101, 145, 205)
            gradient.InterpolationColors = blend
            graphics.FillRectangle(gradient, bounds)
        Finally
            If gradient IsNot Nothing Then
                DirectCast(gradient, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same three-stop pattern as the Dark variant, only with grey stops.
    ''' </summary>
    Public Shared Sub DrawClientPanelBackgroundSilver(graphics As Graphics, bounds As Rectangle)
        Dim gradient As New Drawing2D.LinearGradientBrush(bounds, Color.Black, Color.White, Drawing2D.LinearGradientMode.Vertical)
        Try
            Dim blend As New Drawing2D.ColorBlend(3)
            blend.Positions(0) = 0.0F
            blend.Colors(0) = Color.FromArgb(204, 207, 216)
            blend.Positions(1) = 3 / 4.0F
            blend.Colors(1) = Color.FromArgb(187, 190, 198)
            blend.Positions(2) = 1.0F
            blend.Colors(2) = Color.FromArgb(155, 159, 166)
            gradient.InterpolationColors = blend
            graphics.FillRectangle(gradient, bounds)
        Finally
            If gradient IsNot Nothing Then
                DirectCast(gradient, IDisposable).Dispose()
            End If
        End Try
    End Sub
End Class
