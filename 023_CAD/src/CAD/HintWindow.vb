' Shows a hint panel that slides into an OpenGL viewport at its right edge, stays up, and slides
' out again. The panel's look is rendered once into a texture: a stretched backdrop tinted by
' BackgroundColor, an optional watermark, snapshots of the hosted controls and the outlined
' message text. The host calls animate each frame to advance the slide, then draw to render the
' quad, and doLayoutIfNescessary to position the live controls once the panel is fully in. hide
' starts the slide-out, and once draw sees the Finished state it frees the texture.
Imports System.ComponentModel
Imports Licensing2
Imports Localization

Namespace UU_CAD
<LicenseProvider(GetType(LicenseGuard))>
Public Class HintWindow
	Implements IDisposable

	''' <summary>
	''' States advance in order from SlidingIn to Finished; hide can enter SlidingOut from either
	''' SlidingIn or Visible.
	''' </summary>
	Public Enum SlideState
		SlidingIn = 0
		Visible = 1
		SlidingOut = 2
		Finished = 3
	End Enum

#Region "Private vars"

	Private _viewport As CADViewportWithOverlay
	Private _textureId As UInteger
	Private _message As String
	''' <summary>
	''' Milliseconds elapsed in the current slide phase, clamped by animate to
	''' 0..PRESENCE_IN_FULL_MS.
	''' </summary>
	Private _offset As Double
	''' <summary>
	''' Vertical shift of the panel, from -_height (hidden) to 0 (fully shown), used by draw for
	''' both position and fade.
	''' </summary>
	Private _currentOffsetInPixels As Integer
	Private _height As Integer
	Private _controls As ICollection(Of Control)
	Private Shared _font As Font
	Private _watermark As Bitmap
	''' <summary>
	''' One-shot flag that animate sets on reaching Visible; doLayoutIfNescessary consumes it so the
	''' controls are laid out only once.
	''' </summary>
	Private _gotControlOffsets As Boolean
	Private Shared _backColor As Color
	Private Shared _textColor As Color
	Private _state As SlideState

#End Region

#Region "Public properties"
	Public Shared Property BackgroundColor As Color
		Get
			Return _backColor
		End Get
		Set(value As Color)
			_backColor = value
		End Set
	End Property

	Public Shared Property TextColor As Color
		Get
			Return _textColor
		End Get
		Set(value As Color)
			_textColor = value
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Runs license validation before any instance exists, then sets the default colours shared by
	''' every hint.
	''' </summary>
	Shared Sub New()
		LicenseManager.Validate(GetType(HintWindow))
		BackgroundColor = Color.FromArgb(255, 200, 220, 246)
		TextColor = Color.FromArgb(255, 60, 71, 85)
	End Sub

	''' <summary>
	''' The hint owns the passed controls: Dispose disposes them. No texture is created here;
	''' animate creates it on the first frame.
	''' </summary>
	Public Sub New(viewport As CADViewportWithOverlay, message As String, controls As ICollection(Of Control), overlay As Bitmap, height As Integer)
		_viewport = viewport
		state = SlideState.SlidingIn
		_offset = 0.0

		_message = message
		_controls = controls
		_watermark = overlay
		_height = height
	End Sub

#End Region

#Region "Public method"

	Public Property state As SlideState
		Get
			Return _state
		End Get
		Set(value As SlideState)
			_state = value
		End Set
	End Property

	Public Sub hide()
		Select Case state
			Case SlideState.SlidingIn
				' Mirrors the elapsed time so the slide-out starts where the slide-in stopped.
				' With height 80 and offset 100: slide-in pixel offset -80+80*100/400 = -60; new
				' offset 300 gives -80*300/400 = -60.
				_offset = HintWindow.PRESENCE_IN_FULL_MS - _offset
				state = SlideState.SlidingOut
				Return
			Case SlideState.Visible
				_offset = 0.0
				state = SlideState.SlidingOut
				' Re-renders the texture with control snapshots before the live controls are
				' hidden below, so they still appear while sliding out.
				updateTexture()
			Case Else
				Return
		End Select

		If _controls IsNot Nothing Then
			For Each c As Control In _controls
				c.Visible = False
			Next
		End If
	End Sub

	Public Sub animate(deltaT As Double)
		If _textureId = 0 Then
			updateTexture()
		End If

		_offset += deltaT

		' Crossing the full duration ends the phase; the clamp keeps the pixel formulas inside
		' -_height..0.
		If _offset > HintWindow.PRESENCE_IN_FULL_MS Then
			_offset = HintWindow.PRESENCE_IN_FULL_MS
			If state = SlideState.SlidingIn Then
				state = SlideState.Visible
				_gotControlOffsets = True
			ElseIf state = SlideState.SlidingOut Then
				state = SlideState.Finished
			End If
		End If

		Select Case state
			Case SlideState.SlidingIn
				_currentOffsetInPixels = CInt(-_height + _height * _offset / HintWindow.PRESENCE_IN_FULL_MS)
			Case SlideState.Visible
				_currentOffsetInPixels = 0
			Case SlideState.SlidingOut
				_currentOffsetInPixels = CInt(-_height * _offset / HintWindow.PRESENCE_IN_FULL_MS)
		End Select
	End Sub

	''' <summary>
	''' Places controls right to left from 13 px inside the viewport's bottom-right corner, with a 1
	''' px gap between them; does nothing unless Visible.
	''' </summary>
	Public Sub layoutControls()
		If state = SlideState.Visible Then
			Dim offset As Integer = _viewport.Width - 13

			If _controls IsNot Nothing Then
				For Each c As Control In _controls
					c.Location = New Point(offset - c.Width, _viewport.Height - 13 - c.Height)
					c.Visible = True
					c.BringToFront()
					c.Invalidate()
					offset -= (c.Width + 1)
				Next
			End If
		End If
	End Sub

	Private Const PRESENCE_IN_FULL_MS As Double = 400.0

	''' <summary>
	''' Euclidean distance from a pixel to the nearest point of rect, 0 inside it. For rect Left 10,
	''' Right 30, Bottom 30 and point (5, 40): dx 5, dy 10, result about 11.18.
	''' </summary>
	Private Function pixelToRectangleDistance(rect As Rectangle, x As Integer, y As Integer) As Double
		Dim dx As Integer
		Dim dy As Integer

		If x < rect.Left Then
			dx = rect.Left - x
		ElseIf x > rect.Right Then
			dx = x - rect.Right
		Else
			dx = 0
		End If

		dy = 0
		If y < rect.Top Then
			dy = rect.Top - y
		ElseIf y > rect.Bottom Then
			dy = y - rect.Bottom
		End If

		Return Math.Sqrt(Math.Pow(dx, 2) + Math.Pow(dy, 2))
	End Function

	Private Sub updateTexture()
		' Nachschlagen, ob die Ausgangsbitmap vielleicht passt
		Dim backdropBitmap As Bitmap
		' Heights below 56 use VeryShortHint, 56 to 95 ShortHint, 96 and up BigHint; the chosen
		' image is stretched to exactly _height.
		If _height < 96 Then
			If _height < 56 Then
				backdropBitmap = ResourceImages.VeryShortHint
			Else
				backdropBitmap = ResourceImages.ShortHint
			End If
		Else
			backdropBitmap = ResourceImages.BigHint
		End If

		' Generiert eine Bildschirmdarstellung
		Dim correspondingBitmap As New Bitmap(backdropBitmap.Width, _height)
		Dim g As Graphics = Graphics.FromImage(correspondingBitmap)
		g.DrawImage(backdropBitmap, 0, 0, backdropBitmap.Width, _height)
		g.Dispose()
		backdropBitmap.Dispose()

		' Generiere eine Textur, falls diese noch nicht existiert
		If _textureId = 0 Then
			OpenGL.gl.GenTextures(1, _textureId)
		End If

		OpenGL.gl.BindTexture(3553, _textureId) ' Bindet die Textur an das OpenGL-System (GL_TEXTURE_2D)
		Dim bpp As Integer = 4 ' 4 Bytes pro Pixel (=R+G+B+A)
		Dim textureData() As Byte = New Byte(bpp * correspondingBitmap.Width * correspondingBitmap.Height) {}
		Dim textureDataCopy() As Byte = New Byte(bpp * correspondingBitmap.Width * correspondingBitmap.Height) {}

		Dim data As System.Drawing.Imaging.BitmapData = correspondingBitmap.LockBits(New Rectangle(0, 0, correspondingBitmap.Width, correspondingBitmap.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, correspondingBitmap.PixelFormat)
		System.Runtime.InteropServices.Marshal.Copy(data.Scan0, textureData, 0, bpp * correspondingBitmap.Width * correspondingBitmap.Height)
		correspondingBitmap.UnlockBits(data)

		' Grab the background color
		Dim BgR As Double = BackgroundColor.R / 255.0
		Dim BgG As Double = BackgroundColor.G / 255.0
		Dim BgB As Double = BackgroundColor.B / 255.0

		Dim excludeRects As New List(Of Rectangle)()

		' Go through all the controls. One control -> One rectangle on the texture
		If _controls IsNot Nothing Then
			' 243 is the panel width 256 minus a 13 px margin. These rectangles mirror where the
			' control snapshots are drawn further down, shrunk by 3 px.
			Dim offset As Integer = 243
			For Each c As Control In _controls
				' Detect the bounds
				Dim rect As New Rectangle(New Point(offset + 1 - c.Width, 14), New Size(c.Width - 3, c.Height - 3))
				excludeRects.Add(rect)

				offset -= (c.Width + 1)
			Next
		End If

		Dim width As Integer = correspondingBitmap.Width - 1
		For x As Integer = 0 To width
			For y As Integer = 0 To correspondingBitmap.Height - 1

				' Finde den Alpha-Wert der Textur
				Dim smallestD As Double = 1.0
				' smallestD ends as the distance to the closest control rectangle divided by 11,
				' capped at 1, so only pixels within 11 px get a halo.
				For Each r As Rectangle In excludeRects
					Dim d As Double = pixelToRectangleDistance(r, x, y)
					smallestD = Math.Min(smallestD, Math.Min(11.0, d) / 11.0)
				Next

				' Reads the source row from the bottom so the texture is flipped vertically, and
				' swaps bytes 0 and 2 to turn GDI+ BGRA order into RGBA while tinting each channel
				' by the background colour.
				textureDataCopy(bpp * correspondingBitmap.Width * y + bpp * x) = CByte(textureData(bpp * correspondingBitmap.Width * (correspondingBitmap.Height - 1 - y) + bpp * x + 2) * BgR)
				textureDataCopy(bpp * correspondingBitmap.Width * y + bpp * x + 1) = CByte(textureData(bpp * correspondingBitmap.Width * (correspondingBitmap.Height - 1 - y) + bpp * x + 1) * BgG)
				textureDataCopy(bpp * correspondingBitmap.Width * y + bpp * x + 2) = CByte(textureData(bpp * correspondingBitmap.Width * (correspondingBitmap.Height - 1 - y) + bpp * x) * BgB)
				' Raises alpha near controls. Distance 0 gives +255, which makes the pixel opaque;
				' 5.5 px gives +127.5; 11 px or more adds nothing.
				textureDataCopy(bpp * correspondingBitmap.Width * y + bpp * x + 3) = CByte(Math.Min(255.0, textureData(bpp * correspondingBitmap.Width * (correspondingBitmap.Height - 1 - y) + bpp * x + 3) + (1.0 - smallestD) * 255))

			Next
		Next

		If _watermark IsNot Nothing Then
			' Texture rows count from the image bottom, so y = _height-14-watermark height puts
			' the watermark 14 px below the top edge.
			copyBitmapIntoTexture(_watermark, 14, _height - 14 - _watermark.Height, textureDataCopy, correspondingBitmap.Width)
		End If

		' Zeichnet die aktiven Steuerelemente ins Bild
		If _controls IsNot Nothing Then
			Dim offset As Integer = 243
			For Each c As Control In _controls
				' DrawToBitmap needs the control visible, so each control is shown only for its
				' snapshot and hidden again; the live ones appear later through layoutControls.
				c.Visible = True
				Dim bmp As New Bitmap(c.Width, c.Height)
				c.DrawToBitmap(bmp, New Rectangle(New Point(0, 0), New Size(c.Width, c.Height)))
				copyBitmapIntoTexture(bmp, offset - c.Width, 13, textureDataCopy, correspondingBitmap.Width)
				bmp.Dispose()
				offset -= (c.Width + 1)
				c.Visible = False
			Next
		End If

		Dim gb As New Bitmap(correspondingBitmap.Width, correspondingBitmap.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
		Dim gx As Graphics = Graphics.FromImage(gb)

		' Grafikinhalt auflösen
		Dim path As New System.Drawing.Drawing2D.GraphicsPath()

		If _font Is Nothing Then
			' Created once and shared by all hints; only its font family is used, since AddString
			' takes its own size of 14.
			_font = New Font("Arial", 14, FontStyle.Regular, GraphicsUnit.Pixel)
		End If
		path.AddString(_message, _font.FontFamily, CInt(System.Drawing.FontStyle.Regular), 14, New Point(14, 14), StringFormat.GenericTypographic)
		gx.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

		' The 3.5 px background-coloured outline separates the text from the backdrop. Filling
		' twice with antialiasing makes partly covered edge pixels denser.
		Using p As New Pen(BackgroundColor, 3.5F)
			Using m As New SolidBrush(TextColor)
				gx.DrawPath(p, path)
				gx.FillPath(m, path)
				gx.FillPath(m, path)
				' gb is 32bpp ARGB and as large as the texture, so the whole text layer is blended
				' in at the origin.
				copyBitmapIntoTexture(gb, 0, 0, textureDataCopy, correspondingBitmap.Width)
				path.Dispose()
			End Using
		End Using

		' GL_TEXTURE_2D, GL_RGBA, GL_UNSIGNED_BYTE
		OpenGL.gl.TexImage2D(3553, 0, 6408, correspondingBitmap.Width, correspondingBitmap.Height, 0, 6408, 5121, textureDataCopy)
		' GL_TEXTURE_MIN_FILTER / GL_TEXTURE_MAG_FILTER = GL_LINEAR
		OpenGL.gl.TexParameteri(3553, 10241, 9729)
		OpenGL.gl.TexParameteri(3553, 10240, 9729)

		OpenGL.gl.BindTexture(3553, 0)
		gx.Dispose()
		gb.Dispose()
		correspondingBitmap.Dispose()
	End Sub

	''' <summary>
	''' Alpha-blends bitmap over textureData with its bottom-left at (x, y), flipping rows and
	''' swapping red and blue like updateTexture. The bitmap must have 4 bytes per pixel and lie
	''' fully inside the texture, because no bounds are checked.
	''' </summary>
	Protected Sub copyBitmapIntoTexture(bitmap As Bitmap, x As Integer, y As Integer, ByRef textureData As Byte(), textureWidth As Integer)
		Const bytesPerPixel As Integer = 4

		Dim bytes As Integer = bytesPerPixel
		If bitmap Is Nothing Then
			Return
		End If

		Dim data As System.Drawing.Imaging.BitmapData = bitmap.LockBits(New Rectangle(0, 0, bitmap.Width, bitmap.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, bitmap.PixelFormat)

		Dim imageData As Byte() = New Byte(bytesPerPixel * bitmap.Width * bitmap.Height) {}
		System.Runtime.InteropServices.Marshal.Copy(data.Scan0, imageData, 0, bytes * bitmap.Width * bitmap.Height)
		Dim w As Integer = bitmap.Width - 1
		For i As Integer = 0 To w
			Dim h As Integer = bitmap.Height - 1
			For j As Integer = 0 To h
				Dim alpha As Double = imageData(bytesPerPixel * bitmap.Width * (bitmap.Height - 1 - j) + bytesPerPixel * i + 3) / 255.0
				' Colour is (1-a)*dest + a*src. With a = 128/255 ≈ 0.502, dest 200 and src 0, the
				' result is about 99.6, stored as 100.
				textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x)) = CByte((1.0 - alpha) * textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x)) + alpha * imageData(bytesPerPixel * bitmap.Width * (bitmap.Height - 1 - j) + bytesPerPixel * i + 2))
				textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 1) = CByte((1.0 - alpha) * textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 1) + alpha * imageData(bytesPerPixel * bitmap.Width * (bitmap.Height - 1 - j) + bytesPerPixel * i + 1))
				textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 2) = CByte((1.0 - alpha) * textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 2) + alpha * imageData(bytesPerPixel * bitmap.Width * (bitmap.Height - 1 - j) + bytesPerPixel * i))
				' Alpha keeps the larger of the two values, so pasting never makes the panel more
				' transparent.
				textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 3) = Math.Max(textureData(textureWidth * bytesPerPixel * (j + y) + bytesPerPixel * (i + x) + 3), imageData(bytesPerPixel * bitmap.Width * (bitmap.Height - 1 - j) + bytesPerPixel * i + 3))
			Next
		Next

		bitmap.UnlockBits(data)
	End Sub

	''' <summary>
	''' Must run with the GL context current. Once Finished, the texture is deleted here, so later
	''' calls return at the first check.
	''' </summary>
	Public Sub draw()
		If _textureId = 0 Then
			Return
		End If

		If state = SlideState.Finished Then
			If _textureId <> 0 Then
				OpenGL.gl.DeleteTexture(_textureId)
			End If
			_textureId = 0
			Return
		End If

		' The quad is always 256 px wide and anchored to the viewport's right edge; its far edge
		' moves with _currentOffsetInPixels.
		Dim x As Integer = _viewport.Width - 256
		OpenGL.gl.DepthMask(False)
		OpenGL.gl.Enable(3553) ' GL_TEXTURE_2D
		OpenGL.gl.Enable(3042) ' GL_BLEND
		OpenGL.gl.BindTexture(3553, _textureId)
		' Alpha is 255 at offset 0 and about 0 at -128 px. Below about -128 it stays at 0.
		OpenGL.gl.Color4ub(255, 255, 255, CByte(Math.Max(0.0, 255.0 + 1.99 * _currentOffsetInPixels)))
		OpenGL.gl.Begin(7) ' GL_QUADS
		OpenGL.gl.TexCoord2d(0.0, 0.0)
		OpenGL.gl.Vertex2d(x, 0.0)
		OpenGL.gl.TexCoord2d(1.0, 0.0)
		OpenGL.gl.Vertex2d(x + 256, 0.0)
		OpenGL.gl.TexCoord2d(1.0, 1.0)
		OpenGL.gl.Vertex2d(x + 256, _currentOffsetInPixels + _height)
		OpenGL.gl.TexCoord2d(0.0, 1.0)
		OpenGL.gl.Vertex2d(x, _currentOffsetInPixels + _height)
		OpenGL.gl.End()
		OpenGL.gl.BindTexture(3553, 0)

		OpenGL.gl.Disable(3042)
		OpenGL.gl.Disable(3553)
		OpenGL.gl.DepthMask(True)
	End Sub

	Public Sub doLayoutIfNescessary()
		If _gotControlOffsets Then
			_gotControlOffsets = False
			layoutControls()
		End If
	End Sub

#End Region

#Region "IDisposable Support"
	Private _isDisposing As Boolean

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		' The flag makes repeated calls harmless. The texture is deleted only on an explicit
		' Dispose(True), since GL calls need the rendering context.
		If Not _isDisposing Then
			' Entferne allocierten Speicher in OpenGL-Texturen off the GPU
			If disposing AndAlso _textureId <> 0 Then
				OpenGL.gl.DeleteTexture(_textureId)
			End If

			' Dispose alle Controls
			If _controls IsNot Nothing Then
				For Each c As Control In _controls
					c.Dispose()
				Next
			End If
		End If
		_isDisposing = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region
End Class
End Namespace
