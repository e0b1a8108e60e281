' Grabs pixels from the screen into new 32-bit ARGB bitmaps and scales images. Each capture
' overload works out a screen rectangle and creates a bitmap of that size. The rectangle is a
' display's bounds or working area, the virtual desktop, a form's bounds plus a margin, or a
' control's on-screen area. It then copies that screen region into the bitmap through a Graphics
' object that is disposed straight after. ResizeImage draws an existing image onto a new bitmap
' with high-quality settings. The class keeps no state, and every returned image is newly created,
' so the caller owns it.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Namespace Common
Public NotInheritable Class ScreenCapture
    Public Enum CaptureType
        PrimaryScreen
        VirtualScreen
        WorkingArea
        AllScreens
    End Enum
    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, since all members are
    ''' shared.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Returns one image per captured area. For AllScreens the loop runs once per display: the
    ''' first pass uses the first display's working area set in the Select, and later passes replace
    ''' rect with the working area of display Z. Every other choice captures a single rectangle, so
    ''' the list holds one image.
    ''' </summary>
    Public Shared Function Capture(ByVal typeOfCapture As CaptureType) As List(Of Image)
        Dim intScreen As Integer = 1
        Dim images As New List(Of Image)
        Dim screens As Screen() = Screen.AllScreens
        Dim rect As Rectangle
        Select Case typeOfCapture
            Case CaptureType.AllScreens
                intScreen = screens.Length
                typeOfCapture = CaptureType.WorkingArea
                rect = screens(0).WorkingArea
            Case CaptureType.PrimaryScreen
                rect = Screen.PrimaryScreen.Bounds
            Case CaptureType.VirtualScreen
                rect = SystemInformation.VirtualScreen
            Case CaptureType.WorkingArea
                rect = Screen.PrimaryScreen.WorkingArea
            Case Else
                rect = SystemInformation.VirtualScreen
        End Select

        For Z As Integer = 0 To intScreen - 1
            If (Z > 0) Then
                rect = screens(Z).WorkingArea
            End If
            ' The bitmap matches the rectangle's size and the copy starts at the rectangle's
            ' screen position, so the captured area lands at the bitmap's top-left corner.
            Dim b As New Bitmap(rect.Width, rect.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Using scrn As Graphics = Graphics.FromImage(b)
                scrn.CopyFromScreen(rect.X, rect.Y, 0, 0, rect.Size, CopyPixelOperation.SourceCopy)
            End Using
            images.Add(b)
        Next
        Return images
    End Function

    ''' <summary>
    ''' Capture the entire working area of the specified Screen.
    ''' </summary>
    ''' <remarks>10/8/2015</remarks>
    Public Shared Function Capture(ByVal s As Screen) As Image
        If s Is Nothing Then
            Return Nothing
        End If

        Dim rect As Rectangle = s.WorkingArea

        Dim bmp As Bitmap = New Bitmap(rect.Width, rect.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' The Finally block releases the Graphics object even when the screen copy throws, in
        ' which case the exception propagates and no bitmap is returned.
        Try
            g.CopyFromScreen(rect.X, rect.Y, 0, 0, rect.Size, CopyPixelOperation.SourceCopy)
        Finally
            If g IsNot Nothing Then
                g.Dispose()
            End If
        End Try

        Return bmp

    End Function

    ''' <summary>
    ''' Return the screenshot of the Form.
    ''' </summary>
    ''' <param name="f">Form to screenshot.</param>
    ''' <remarks>23/5/2013</remarks>
    Public Shared Function Capture(ByVal f As Form) As Image
        If f Is Nothing Then
            Return Nothing
        End If

        ' The capture is widened by 5 pixels on every side: a 400x300 form at (100, 50) gives a
        ' 410x310 bitmap copied from screen point (95, 45).
        Dim width As Integer = f.Bounds.Width + 10
        Dim height As Integer = f.Bounds.Height + 10
        Dim point As Point = f.Bounds.Location
        Dim xPos As Integer = point.X - 5
        point = f.Bounds.Location
        Dim yPos As Integer = point.Y - 5
        Dim bmp As Bitmap = New Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(xPos, yPos, 0, 0, bmp.Size, CopyPixelOperation.SourceCopy)
        End Using

        Return bmp
    End Function

    ''' <summary>
    ''' Capture a screenshot of the specified control.
    ''' </summary>
    ''' <param name="f">Control to screenshot</param>
    ''' <remarks>3/6/2013</remarks>
    Public Shared Function CaptureControl(ByVal f As UserControl) As Image
        Dim w As Integer
        Dim h As Integer
        Dim point As Point
        Dim b As Drawing.Bitmap
        Dim r As Rectangle

        r = f.Bounds
        w = r.Width
        r = f.Bounds
        h = r.Height

        ' Update makes the control paint any pending invalid areas first, so the copied pixels
        ' show its current state; PointToScreen(Point.Empty) gives the screen position of its
        ' client origin.
        f.Update()
        point = f.PointToScreen(Point.Empty)

        b = New System.Drawing.Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Using g As Graphics = Graphics.FromImage(b)
            g.CopyFromScreen(point.X, point.Y, 0, 0, b.Size, CopyPixelOperation.SourceCopy)
        End Using
        Return b

    End Function

    Public Shared Function ResizeImage(ByVal image As Image, ByVal size As Size, Optional ByVal preserveAspectRatio As Boolean = True) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        Dim originalWidth As Integer
        Dim originalHeight As Integer
        Dim percentWidth As Single
        Dim percentHeight As Single
        Dim percent As Single
        If preserveAspectRatio Then
            originalWidth = image.Width
            originalHeight = image.Height
            ' The smaller of the two scale factors keeps the whole image inside the requested
            ' size: 800x600 into 400x400 gives 0.5 and 0.667, so 0.5 is used and the result is
            ' 400x300.
            percentWidth = CSng(size.Width) / CSng(originalWidth)
            percentHeight = CSng(size.Height) / CSng(originalHeight)
            If percentHeight < percentWidth Then
                percent = percentHeight
            Else
                percent = percentWidth
            End If
            newWidth = CInt(originalWidth * percent)
            newHeight = CInt(originalHeight * percent)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        Dim newImage As Image = New Bitmap(newWidth, newHeight)
        Using canvas As Graphics = Graphics.FromImage(newImage)
            canvas.CompositingQuality = CompositingQuality.HighQuality
            canvas.PixelOffsetMode = PixelOffsetMode.HighQuality
            canvas.SmoothingMode = SmoothingMode.AntiAlias
            canvas.CompositingMode = CompositingMode.SourceOver
            canvas.InterpolationMode = InterpolationMode.HighQualityBicubic
            canvas.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return newImage
    End Function

End Class
End Namespace
