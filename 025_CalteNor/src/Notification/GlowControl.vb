Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Notification
<ToolboxItem(False)> _
Public Class GlowControl
	Inherits Control

	Private m_Translucent As Boolean
	Private m_GlowColor As Color
	Private m_DisplayGlow As Boolean
	Private m_FontColor As Color
	Private m_TextAreaBackColor As Color
	Private m_Opacity As Single
	Private m_Message As String

	''' <summary>
	''' Gets or sets whether the control is translucent or solid
	''' </summary>
	Public Property Transparent() As Boolean
		Get
			Return m_Translucent
		End Get
		Set
			m_Translucent = value
			If value Then
				BackColor = Color.Transparent
			End If
			' Only this setter repaints; the other properties are read at the next paint.
			Me.Invalidate()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the color of the glow around the text box
	''' </summary>
	Public Property GlowColor() As Color
		Get
			Return m_GlowColor
		End Get
		Set
			m_GlowColor = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets whether to display the glow around the text box
	''' </summary>
	Public Property DisplayGlow() As Boolean
		Get
			Return m_DisplayGlow
		End Get
		Set
			m_DisplayGlow = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the font color of the text
	''' </summary>
	Public Property FontColor() As Color
		Get
			Return m_FontColor
		End Get
		Set
			m_FontColor = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the back color of the text area
	''' </summary>
	Public Property TextAreaBackColor() As Color
		Get
			Return m_TextAreaBackColor
		End Get
		Set
			m_TextAreaBackColor = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the opacity of the control as per color matrix
	''' </summary>
	Public Property Opacity() As Single
		Get
			Return m_Opacity
		End Get
		Set
			m_Opacity = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the message to be displayed
	''' </summary>
	Public Property Message() As String
		Get
			Return m_Message
		End Get
		Set
			m_Message = value
		End Set
	End Property

	''' <summary>
	''' Paints the background of the control letting it see though to controls below
	''' </summary>
	''' <param name="e">Paint event arguments</param>
	Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
		MyBase.OnPaintBackground(e)
		If m_Translucent AndAlso Parent IsNot Nothing Then
			Dim current As Control
			Dim childIndex As Integer = Parent.Controls.GetChildIndex(Me)

			'Get all controls below this one
			For iloop As Integer = Parent.Controls.Count - 1 To childIndex + 1 Step -1
				current = Parent.Controls(iloop)
				If current.Bounds.IntersectsWith(Bounds) AndAlso current.Visible Then

					'Make image of control and translate it to the parent form
					Using controlImage As New Bitmap(current.Width, current.Height)
						current.DrawToBitmap(controlImage, current.ClientRectangle)
						' Left and Top are both parent-relative, so a sibling at 50,40 under this
						' control at 30,30 is drawn at 20,10.
						e.Graphics.TranslateTransform(current.Left - Me.Left, current.Top - Me.Top)
						e.Graphics.DrawImage(controlImage, Point.Empty)
						' Undoes the shift so the next sibling starts from the same origin.
						e.Graphics.TranslateTransform(Me.Left - current.Left, Me.Top - current.Top)
					End Using
				End If
			Next
		End If
	End Sub


	''' <summary>
	''' Raises the OnPaint event and draws the glow effect
	''' </summary>
	''' <param name="pe">Paint event arguments</param>
	Protected Overrides Sub OnPaint(pe As PaintEventArgs)
		MyBase.OnPaint(pe)
		' A zero Width or Height makes the Bitmap constructor throw.
		Dim buffer As New Bitmap(Width, Height)
		Dim tempGraphics As Graphics = Graphics.FromImage(buffer)
		Dim colorMatrix As ColorMatrix
		Dim imageAtt As ImageAttributes
		Dim format As StringFormat

		Try
			tempGraphics.SmoothingMode = SmoothingMode.AntiAlias
			Using gPath As New GraphicsPath()
				If m_DisplayGlow Then

					'Create the glow around the text box
					Using pBrush As New SolidBrush(Color.FromArgb(50, Me.m_GlowColor))
						Using pen As New Pen(pBrush, 6)

							pen.LineJoin = LineJoin.Round

							' Four 6-pixel strokes at alpha 50, each inset 2 pixels and 4 pixels
							' smaller, overlap so the glow builds up toward the text area.
							gPath.AddRectangle(New Rectangle(3, 3, Width - 10, Height - 10))
							tempGraphics.DrawPath(pen, gPath)
							gPath.Reset()
							gPath.AddRectangle(New Rectangle(5, 5, Width - 14, Height - 14))
							tempGraphics.DrawPath(pen, gPath)
							gPath.Reset()
							gPath.AddRectangle(New Rectangle(7, 7, Width - 18, Height - 18))
							tempGraphics.DrawPath(pen, gPath)
							gPath.Reset()
							gPath.AddRectangle(New Rectangle(9, 9, Width - 22, Height - 22))
							tempGraphics.DrawPath(pen, gPath)
							gPath.Reset()
						End Using
					End Using
				End If

				'Start creating the main body of the control
				Using backBrush As New SolidBrush(Me.m_TextAreaBackColor)
					Using pen As New Pen(backBrush, 5)

						pen.LineJoin = LineJoin.Round

						If m_DisplayGlow Then
							gPath.AddRectangle(New Rectangle(8, 8, Width - 20, Height - 20))
							tempGraphics.DrawPath(pen, gPath)
							tempGraphics.FillRectangle(backBrush, New Rectangle(9, 9, Width - 21, Height - 21))
						Else
							gPath.AddRectangle(New Rectangle(0, 0, Width, Height))
							tempGraphics.DrawPath(pen, gPath)
							tempGraphics.FillRectangle(backBrush, New Rectangle(1, 1, Width - 1, Height - 1))
						End If

						colorMatrix = New ColorMatrix()
						' Matrix33 multiplies each pixel's alpha: 1 keeps the buffer as drawn, 0.5
						' halves it. The field starts at 0, so nothing shows until Opacity is set.
						colorMatrix.Matrix33 = m_Opacity
						imageAtt = New ImageAttributes()
						imageAtt.SetColorMatrix(colorMatrix)

						format = New StringFormat()
						format.Alignment = StringAlignment.Center
						format.LineAlignment = StringAlignment.Center

						Using fontBrush As New SolidBrush(m_FontColor)
							tempGraphics.DrawString(m_Message, Font, fontBrush, New Rectangle(9, 9, Width - 21, Height - 21), format)
						End Using

						pe.Graphics.DrawImage(buffer, New Rectangle(0, 0, Width, Height), 0, 0, buffer.Width, buffer.Height, GraphicsUnit.Pixel, imageAtt)
					End Using
				End Using
			End Using

		Finally
			tempGraphics.Dispose()
			buffer.Dispose()
			If imageAtt IsNot Nothing Then imageAtt.Dispose()
			If format IsNot Nothing Then format.Dispose()
		End Try
	End Sub

End Class
End Namespace
