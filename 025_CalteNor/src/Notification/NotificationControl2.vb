Imports System.ComponentModel

Namespace Notification
<ToolboxItem(False)> _
Public Class NotificationControl2
	Inherits Control

	Private m_MessageSize As Size
	Private m_FontColor As Color
	Private m_TextAreaBackColor As Color
	Private m_Message As String
	Private m_Image As Image
	Private m_ImageSpacing As Integer
	Private m_Padding As Padding
	Private m_Font As Font
	Private m_PositionFromEdgeOfControl As Integer
	Private m_RelativePosition As PositionType
	Private m_HorizontalTextAlignment As StringAlignment

	''' <summary>
	''' The message is shown over the owner control, where DisplayNotification places it.
	''' </summary>
	Public Sub New(ByVal message As String, ByVal owner As Control)
		m_Message = message
		Parent = owner
	End Sub


	''' <summary>
	''' Enum for determining what horizontal plane the message is placed at
	''' </summary>
	Public Enum PositionType
		TopMiddle = 0
		BottomMiddle = 1
	End Enum

	''' <summary>
	''' Gets or sets the font color of the text
	''' </summary>
	Public Property FontColor() As Color
		Get
			Return m_FontColor
		End Get
		Set
			If m_FontColor = value Then
				Return
			End If
			m_FontColor = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the texte areas background color
	''' </summary>
	Public Property TextAreaBackColor() As Color
		Get
			Return m_TextAreaBackColor
		End Get
		Set
			If m_TextAreaBackColor = value Then
				Return
			End If
			m_TextAreaBackColor = value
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
			If String.Equals(m_Message, value) Then
				Return
			End If
			' Changing the message neither resizes nor repaints; size is recomputed only by the
			' Image, Padding and Font setters.
			m_Message = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the image to be displayed
	''' </summary>
	Public Property Image() As Image
		Get
			Return m_Image
		End Get
		Set
			' Compared by reference, so reassigning the same Image object after changing it does
			' not resize the control.
			If m_Image Is value Then
				Exit Property
			End If
			m_Image = value
			'Refresh the control
			CalcControlSize()
			SetControlPosition()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the spacing between the image and the message
	''' </summary>
	Public Property ImageSpacing() As Integer
		Get
			Return m_ImageSpacing
		End Get
		Set
			If m_ImageSpacing = value Then
				Return
			End If
			m_ImageSpacing = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the padding around the message and image
	''' </summary>
	Public Shadows Property Padding() As Padding
		Get
			Return m_Padding
		End Get
		Set
			If m_Padding = value Then
				Exit Property
			End If
			m_Padding = value
			'Refresh the control
			CalcControlSize()
			SetControlPosition()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the font to display the text
	''' </summary>
	Public Shadows Property Font() As Font
		Get
			Return MyBase.Font
		End Get
		Set
			MyBase.Font = value
			'Refresh the control
			CalcControlSize()
			SetControlPosition()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the x or y value depending on if RelativePosition is top or bottom
	''' </summary>
	Public Property PositionFromEdgeOfControl() As Integer
		Get
			Return m_PositionFromEdgeOfControl
		End Get
		Set
			If m_PositionFromEdgeOfControl = value Then
				Return
			End If
			m_PositionFromEdgeOfControl = value
			SetControlPosition()
		End Set
	End Property

	''' <summary>
	''' Gets or sets if the message is to be placed on the top or bottom
	''' </summary>
	Public Property RelativePosition() As PositionType
		Get
			Return m_RelativePosition
		End Get
		Set
			If (m_RelativePosition = value) Then
				Exit Property
			End If
			m_RelativePosition = value
			SetControlPosition()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the alignment of the text
	''' </summary>
	Public Property HorizontalTextAlignment() As StringAlignment
		Get
			Return m_HorizontalTextAlignment
		End Get
		Set
			If m_HorizontalTextAlignment = value Then
				Return
			End If
			m_HorizontalTextAlignment = value
		End Set
	End Property

	''' <summary>
	''' Calculates the size of the control based on the message size and image
	''' </summary>
	Private Sub CalcControlSize()
		' Needs a Parent, so the Image, Padding and Font setters that call this need the control
		' to be parented.
		Dim messageSize As SizeF
		Using g As Graphics = CreateGraphics()
			messageSize = g.MeasureString(m_Message, Font)
			If messageSize.Width > Parent.Width - 100 Then
				messageSize = g.MeasureString(m_Message, Font, Parent.Width - 100)
			End If
		End Using
		' Rounded up so the layout box is never narrower than the measured text; 120.3 x 15.6
		' becomes 121 x 16.
		m_MessageSize = New Size(CInt(Math.Ceiling(messageSize.Width)), CInt(Math.Ceiling(messageSize.Height)))

		'Add the heights together
		Me.Height = m_Padding.Top + m_Padding.Bottom + m_MessageSize.Height

		If m_Image IsNot Nothing AndAlso Me.Height < Me.m_Image.Height Then
			Me.Height = m_Image.Height
		End If

		'Add the width's together
		Me.Width = m_Padding.Left + m_Padding.Right + m_MessageSize.Width

		'Is there an image to display?
		If m_Image IsNot Nothing Then
			Me.Width += (m_ImageSpacing + m_Image.Width)
		End If

		If m_Image IsNot Nothing AndAlso Me.Width < m_Image.Width Then
			Me.Width = m_Image.Width
		End If
	End Sub

	''' <summary>
	''' Sets the control position from the top left corner
	''' </summary>
	Private Sub SetControlPosition()
		Select Case m_RelativePosition
			Case PositionType.TopMiddle
				' With a 400-wide parent and width 167, Left is 116; a control wider than its
				' parent gets a negative Left.
				Me.Left = (Parent.Width - Width) \ 2
				Me.Top = m_PositionFromEdgeOfControl
				' Anchored neither Left nor Right, the control stays centred when the parent is
				' resized; Top or Bottom keeps the gap to that edge.
				Me.Anchor = AnchorStyles.Top
			Case PositionType.BottomMiddle
				Me.Left = (Parent.Width - Width) \ 2
				Me.Top = Parent.Height - Height - m_PositionFromEdgeOfControl
				Me.Anchor = AnchorStyles.Bottom
		End Select
	End Sub

	''' <summary>
	''' Paints the background of the control
	''' </summary>
	''' <param name="pevent">Paint event arguments</param>
	Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)
		Using fillBrush As New SolidBrush(Me.TextAreaBackColor)
			pevent.Graphics.FillRectangle(fillBrush, pevent.ClipRectangle)
		End Using
	End Sub

	''' <summary>
	''' Raises the OnPaint event and draws the message and image (if there is one)
	''' </summary>
	''' <param name="pe">Paint event arguments</param>
	Protected Overrides Sub OnPaint(pe As PaintEventArgs)
		'Set the message format
		Dim format As New StringFormat()
		format.Alignment = HorizontalTextAlignment

		'Does the message need to be moved along from an image?
		Dim xAlign As Integer
		If Me.Image IsNot Nothing Then
			xAlign = m_Padding.Left + Image.Width + ImageSpacing
		Else
			xAlign = m_Padding.Left
		End If

		'Paint the message
		Using fontBrush As New SolidBrush(FontColor)
			' The layout box is exactly the measured text size, so HorizontalTextAlignment only
			' shifts lines shorter than the widest.
			pe.Graphics.DrawString(Message, Font, fontBrush, New Rectangle(xAlign, m_Padding.Top, m_MessageSize.Width, m_MessageSize.Height), format)
		End Using

		'Paint the image
		If m_Image IsNot Nothing Then
			' With height 32 and a 20-pixel image, the image is drawn at y 6.
			pe.Graphics.DrawImage(Me.m_Image, m_Padding.Left, CInt(Height / 2) - CInt(m_Image.Height / 2))
		End If
		format.Dispose()
	End Sub

	''' <summary>
	''' Displays the notification on the screen
	''' </summary>
	Public Sub DisplayNotification()
		' Parent must already be set. BringToFront puts the control at the top of the z-order.
		Parent.Controls.Add(Me)
		BringToFront()
		Refresh()
	End Sub
End Class
End Namespace
