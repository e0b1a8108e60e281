' Provides a container panel whose title is a check box: while the box is checked, the panel's
' other child controls are enabled, and unchecking it disables them. The constructor creates and
' wires the check box. The Load event and each later CheckedChanged run UpdateControls, and each
' change is also reported through PropertyChanged and CheckChanged so that bound data sees it.
' OnPaint draws a square or rounded border whose top edge passes through the middle of the check
' box, with the check box area clipped out so the line stops on either side of it.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Namespace Common.BindingComponents
<System.ComponentModel.Designer(GetType(ParentControlDesigner)), _
System.ComponentModel.LicenseProvider(GetType(ControlLicenseProvider))> _
Partial Public Class CheckedGroupBox2
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Events"

    ''' <summary>
    ''' When this property changes INotifyPropertyChanged consumers
    ''' will be aware of the change.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' CheckBox_CheckedChanged calls this with the name Checked, so bindings on Checked refresh
    ''' after a click as well as after code sets the value.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Raised last, after the children and the repaint are updated, with the inner check box as
    ''' sender.
    ''' </summary>
    Public Event CheckChanged(sender As Object, e As EventArgs)

#End Region

#Region "Properties"

    <DisplayName("Checked"), Category("Custom"), _
    Description("Whether the check box is checked or not."), _
    DefaultValue("Checked")> _
    Public Property Checked() As Boolean
        Get
            Return Me.CheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Forwards to the inner check box; a set that changes the value fires its
            ' CheckedChanged, which runs the enable, repaint and notify chain below.
            Me.CheckBox.Checked = value
        End Set
    End Property

    <DisplayName("Title Text"), Category("Custom"), _
     Description("The text to display in the title check box.")> _
    Public Property TitleText() As String
        Get
            Return Me.CheckBox.Text
        End Get
        Set(ByVal value As String)
            Me.CheckBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Created in the constructor; hidden from the property grid so the designer edits it only
    ''' through Checked and TitleText.
    ''' </summary>
    <Browsable(False)>
    Public Property CheckBox() As CheckBox

    <DisplayName("Border Color"), Category("Custom"), _
     Description("The color the border will be drawn in."), _
     RefreshProperties(RefreshProperties.All)> _
    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            ' Repaints only when the colour actually changes; the same holds for
            ' DrawCurvedCorners.
            If Not m_BorderColor = value Then
                m_BorderColor = value
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Draw curved corners on the border.
    ''' </summary>
    <DisplayName("Draw Curved Border Corners"), Category("Custom"), _
     Description("Indicates whether the border corners will be square or rounded."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property DrawCurvedCorners() As Boolean
        Get
            Return m_DrawCurvedCorners
        End Get
        Set(ByVal value As Boolean)
            If Not m_DrawCurvedCorners = value Then
                m_DrawCurvedCorners = value
                Me.Invalidate()
            End If
        End Set
    End Property

#End Region

#Region "Fields"

    Private m_BorderColor As Color
    Private m_DrawCurvedCorners As Boolean

#End Region

#Region "Methods"

    Shared Sub New()
        ' Runs once when the type is first used; LicenseManager.Validate throws if no valid
        ' license is granted, so no instance can be built without one.
        LicenseManager.Validate(GetType(CheckedGroupBox2))
    End Sub

    ''' <summary>
    ''' The title check box sits at the top left over the border; it enables the group's other
    ''' controls while checked. It starts checked, the default its Checked property names.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Placed 8 pixels in from the left on the top edge, where OnPaint leaves a gap in the
        ' border for it.
        CheckBox = New CheckBox() With {.AutoSize = True, .Location = New Point(8, 0), .Checked = True}
        Controls.Add(CheckBox)
        AddHandler CheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        ' Deferring UpdateControls to Load lets children added after this constructor also take
        ' the enabled state of the check box.
        AddHandler Load, Sub(sender, e) cgb_Load()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Dim clientRect As Rectangle = Me.ClientRectangle
        ' Half the check box height, so the top border runs through its middle; with a height of
        ' 17 the offset is 17 \ 2 = 8, and the rectangle starts at y = 8 and loses 8 pixels of
        ' height so its bottom edge stays in place.
        Dim offset As Integer = CheckBox.Height \ 2
        clientRect.Location = New Point(0, offset)
        clientRect.Height -= offset
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim textSize As SizeF = e.Graphics.MeasureString(CheckBox.Text, CheckBox.Font)
        Dim textRect As New RectangleF(CheckBox.Location, CheckBox.Size)
        ' Clipping out the check box bounds stops the border line from crossing the title.
        Using textRegion As New Region(textRect)
            e.Graphics.ExcludeClip(textRegion)
        End Using
        If m_DrawCurvedCorners Then
            Using curvedGroupBoxPen As New Pen(Me.m_BorderColor)
                ' Shrinks the rectangle by one pixel on each side so that the antialiased path is
                ' not cut off by the client edge.
                clientRect.Inflate(-1, -1)
                Using borderPath As System.Drawing.Drawing2D.GraphicsPath = DrawRoundedRectangle(clientRect, 12)
                    e.Graphics.DrawPath(curvedGroupBoxPen, borderPath)
                End Using
            End Using
        Else
            ' Square one-pixel solid border drawn over the offset rectangle.
            ControlPaint.DrawBorder(e.Graphics, clientRect, Me.m_BorderColor, ButtonBorderStyle.Solid)
        End If

    End Sub

    ''' <summary>
    ''' Builds a closed rounded-rectangle path, where curve is the width and height of each corner's
    ''' arc box, so 12 gives corners of radius 6; the caller owns and disposes the returned path.
    ''' </summary>
    Public Function DrawRoundedRectangle(ByVal rect As Rectangle, ByVal curve As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim resizedRect As New Rectangle(rect.Location, rect.Size)
        'Adjust slightly for better appearance
        resizedRect.X -= 1
        resizedRect.Y -= 1

        ' Each AddArc adds a quarter ellipse clockwise from its start angle, and the path joins
        ' consecutive arcs with straight lines, which form the top, right and bottom sides.
        Dim corners As New System.Drawing.Drawing2D.GraphicsPath()
        'Top left
        corners.AddArc(resizedRect.X, resizedRect.Y, curve, curve, 180, 90)
        'Top right
        corners.AddArc(resizedRect.X + resizedRect.Width - curve, resizedRect.Y, curve, curve, 270, 90)
        'Bottom Right
        corners.AddArc(resizedRect.X + resizedRect.Width - curve, resizedRect.Y + resizedRect.Height - curve, _
         curve, curve, 0, 90)
        'Bottom Left
        corners.AddArc(resizedRect.X, resizedRect.Y + resizedRect.Height - curve, curve, curve, 90, 90)
        ' Closing the figure draws the left side from the bottom-left arc back to the top-left
        ' one.
        corners.CloseFigure()
        Return corners
    End Function

    Private Sub UpdateControls()
        Dim c As Control
        ' Only direct children are set; controls nested inside them follow because a disabled
        ' parent disables its children. Skipping CheckBox keeps the title clickable so the group
        ' can be enabled again.
        For Each c In Me.Controls
            If c Is Nothing OrElse c Is CheckBox Then Continue For
            'do not use .visible
            c.Enabled = CheckBox.Checked
        Next
    End Sub


    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        ' Children are updated before the repaint and the notifications, so handlers of
        ' PropertyChanged and CheckChanged already see the children in their new state.
        UpdateControls()
        Me.Invalidate()
        OnPropertyChanged(NameOf(Checked))
        RaiseEvent CheckChanged(sender, e)
    End Sub

    Private Sub cgb_Load()
        UpdateControls()
    End Sub

#End Region


End Class
End Namespace
