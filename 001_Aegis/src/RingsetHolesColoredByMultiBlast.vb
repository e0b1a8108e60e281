' Draws every hole of a ringset, including the holes of each ring's slot, as a circle filled with
' pie slices in the colors of the blasts that reach it and outlined in a style picked by the
' hole's state. Draw walks the ring entities. For each hole, DrawHole looks up its screen center
' and radius in the screen element, asks Blasts for the colors, and classifies the hole as
' blasted, available or unavailable. That one state then picks both the fill colors and the
' outline style. Any change to the shared settings object invalidates this scene item so it gets
' redrawn.
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Extensions.SystemGraphics

''' <summary>
''' A scene item that draws holes
''' </summary>
''' <remarks></remarks>
Public Class RingsetHolesColoredByMultiBlast
    Inherits Rendering.SceneItem

    Public Sub New()
        MyBase.New

    End Sub
#Region "Screen Elements"

    Private _rs_scrn As HolesScreenElement
    ''' <summary>
    ''' Created on first read, so the getter never returns Nothing; assigning Nothing only makes the
    ''' next read create a fresh element.
    ''' </summary>
    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            If _rs_scrn Is Nothing Then
                _rs_scrn = New HolesScreenElement
            End If
            Return _rs_scrn
        End Get
        Set(value As HolesScreenElement)
            If Not value Is _rs_scrn Then
                _rs_scrn = value
            End If
        End Set
    End Property

#End Region
#Region "Blasts"

    Private _blasts As BlastCollection
    ''' <summary>
    ''' Must be assigned before Draw runs, because DrawHole and GetHoleColorType call into it
    ''' without checking for Nothing.
    ''' </summary>
    Public Property Blasts As BlastCollection
        Get
            Return _blasts

        End Get
        Set(value As BlastCollection)
            _blasts = value
        End Set
    End Property
#End Region
#Region "Settings"

    Public Const PI_SETTINGS As String = "Settings"
    Private _settings As RingsetHolesColoredByMultiBlastDrawingSettings
    Public Property Settings As RingsetHolesColoredByMultiBlastDrawingSettings
        Get
            If _settings Is Nothing Then
                ' Goes through the property setter rather than the field so the change handler is
                ' attached to the default settings too.
                Me.Settings = New RingsetHolesColoredByMultiBlastDrawingSettings
            End If
            Return _settings
        End Get
        Set(value As RingsetHolesColoredByMultiBlastDrawingSettings)
            If Not Object.Equals(value, _settings) Then
                ' Unhooks the old settings before swapping, so a discarded settings object no
                ' longer invalidates this item, then hooks the new one.
                If Not _settings Is Nothing Then RemoveHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
                _settings = value
                If Not _settings Is Nothing Then AddHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
                OnPropertyChanged(PI_SETTINGS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes no arguments; relaxed delegate conversion in Visual Basic lets it handle
    ''' PropertyChanged, and every settings change simply asks the scene to redraw this item.
    ''' </summary>
    Private Sub OnSettingsPropertyChanged()
        OnSceneItemInvalidated()
    End Sub

    ''' <summary>
    ''' Decides both the fill and the outline of a hole; it is computed once per hole in DrawHole
    ''' and passed to both drawing steps.
    ''' </summary>
    Private Enum HoleColorState
        Blast
        AvailableNoBlast
        Unavailable
    End Enum

#End Region
#Region "Draw"

    Public Overrides Sub Draw(g As System.Drawing.Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
        ' Holes are drawn ring by ring, each ring's own holes before its slot holes, so a later
        ' hole paints over an earlier one where they overlap.
        If (Not RingsetHolesScreenElement Is Nothing AndAlso Not RingsetHolesScreenElement.Ringset Is Nothing) Then
            'Draw all holes
            If (g IsNot Nothing AndAlso viewport IsNot Nothing) Then
                For Each re As RingEntity In RingsetHolesScreenElement.Ringset.RingEntities
                    If (re.Ring IsNot Nothing) Then
                        For Each h As Hole In re.Ring.Holes
                            DrawHole(g, h, viewport)
                        Next
                        If (re.Ring.Slot IsNot Nothing) Then
                            For Each hs As Hole In re.Ring.Slot.Holes
                                DrawHole(g, hs, viewport)
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draw the hole
    ''' </summary>
    ''' <param name="g">graphics</param>
    ''' <param name="h">hole</param>
    ''' <remarks></remarks>
    Private Sub DrawHole(ByVal g As Graphics, ByVal h As Hole, ByVal viewport As Viewport)
        Dim rec As RectangleF
        Dim c_types As List(Of Color)
        Dim c_type As HoleColorState
        ' Holes with no screen position are not drawn.
        If RingsetHolesScreenElement.HoleCenters.ContainsKey(h) Then
            Dim scr_hole As ScreenHole = RingsetHolesScreenElement.HoleCenters(h)
            If Not scr_hole Is Nothing Then
                ' Bounding square of the circle: a center at (100, 40) with radius 5 gives the
                ' rectangle from (95, 35), 10 by 10.
                rec = New RectangleF(New PointF(scr_hole.CenterPoint.X - scr_hole.Radius, scr_hole.CenterPoint.Y - scr_hole.Radius), New SizeF(2 * scr_hole.Radius, 2 * scr_hole.Radius))
                ' The available background color is passed in as a default for the blast query;
                ' this list feeds both the state test and, for blasted holes, the slices.
                c_types = Blasts.GetColorsInHole(h, Settings.AvailableHoleStyle.BackgroundColor)
                c_type = GetHoleColorType(h, c_types)

                ' Fill first, outline second, so the outline stays visible over the slices.
                DrawHoleColors(g, rec, h, c_types, c_type)
                DrawHoleOutline(g, rec, h, viewport.Scale, c_type)
            End If
        End If

    End Sub

    Private Sub DrawHoleColors(ByVal g As Graphics, ByVal rec As RectangleF, ByVal h As Hole, ByVal storage_types As List(Of Color), ByVal c_type As HoleColorState)
        If h IsNot Nothing AndAlso g IsNot Nothing AndAlso rec.IsValid Then
            Dim rect As System.Drawing.Rectangle = Rectangle.Round(rec)
            ' The fill uses the rectangle rounded to whole pixels; a hole whose rectangle rounds
            ' to zero width or height gets no fill, while DrawHoleOutline still draws from the
            ' unrounded rectangle.
            If rect.Width <> 0 AndAlso rect.Height <> 0 Then
                Dim c_types As List(Of Color) = GetHoleColors(h, storage_types, c_type)

                ' Count is never zero here, since the Blast state needs at least one color and the
                ' other states return exactly one. Three colors give 120 degree slices starting at
                ' 0, 120 and 240, which GDI+ measures clockwise from the x axis.
                Dim angle_var As Single = 360 / c_types.Count
                Dim start_angle As Single
                For Each ct As Color In c_types
                    Dim temp_angle As Single = start_angle
                    start_angle += angle_var
                    Using b As New SolidBrush(ct)
                        g.FillPie(b, rect, temp_angle, angle_var)
                    End Using
                Next
            End If
        End If
    End Sub
    Private Sub DrawHoleOutline(ByVal g As Graphics, ByVal rec As RectangleF, ByVal h As Hole, ByVal scale As Single, ByVal c_type As HoleColorState)
        If h IsNot Nothing Then
            If Not g Is Nothing AndAlso rec.IsValid Then
                Dim line_style As LineStyle2 = GetHoleLineStyle(h, c_type)
                ' The thickness scales with the viewport: a style thickness of 1 at scale 200
                ' gives a 2 pixel pen.
                Dim mod_thickness As Single = 0.01F * scale * line_style.Thickness
                'draw the outline
                Using p As Pen = New System.Drawing.Pen(line_style.Color, mod_thickness)
                    p.DashStyle = line_style.DashStyle
                    ' Inset keeps the stroke inside the hole's rectangle, so wider pens grow
                    ' inward instead of spilling past the circle.
                    p.Alignment = Drawing.Drawing2D.PenAlignment.Inset
                    g.DrawSafeEllipse(p, rec)
                End Using
            End If
        End If
    End Sub

#End Region
#Region "Helper Functions"
    Private Overloads Function GetHoleColorType(ByVal h As Hole, ByVal storage_types As List(Of Color)) As HoleColorState

        ' A hole with no colors, or one the screen element lists as unavailable, is Unavailable
        ' even when blasts reach it; otherwise any blast in the hole makes it Blast.
        If storage_types.Count < 1 OrElse (RingsetHolesScreenElement.GetUnavailableHoles().Contains(h)) Then
            Return HoleColorState.Unavailable

        Else
            If Blasts.GetBlastsInHole(h).Count > 0 Then
                Return HoleColorState.Blast
            Else
                Return HoleColorState.AvailableNoBlast
            End If
        End If
    End Function
    Private Function GetHoleLineStyle(ByVal h As Hole, ByVal c_type As HoleColorState) As LineStyle2
        Dim res_type As HoleColorState = c_type
        Select Case res_type
            ' Blasted holes take BlastHoleStyle, which is a line style of its own, while the other
            ' two states use the outline of their polygon style.
            Case HoleColorState.Blast
                Return Settings.BlastHoleStyle
            Case HoleColorState.AvailableNoBlast
                Return Settings.AvailableHoleStyle.Outline
            Case Else
                Return Settings.UnavailableHoleStyle.Outline
        End Select

    End Function
    ''' <summary>
    ''' Gets the list of color types to be drawn
    ''' </summary>
    ''' <param name="h"></param>
    ''' <param name="storage_types"></param>
    ''' <param name="c_type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetHoleColors(ByVal h As Hole, ByVal storage_types As List(Of Color), ByVal c_type As HoleColorState) As List(Of Color)
        Dim res_type As HoleColorState = c_type
        Select Case res_type
            ' Only blasted holes show the blast colors; the others get a single 360 degree slice,
            ' a full circle, in their style's background color.
            Case HoleColorState.Blast
                Return storage_types
            Case HoleColorState.AvailableNoBlast
                Return (New Color() {Settings.AvailableHoleStyle.BackgroundColor}).ToList
            Case Else
                Return (New Color() {Settings.UnavailableHoleStyle.BackgroundColor}).ToList
        End Select
    End Function

#End Region
End Class
