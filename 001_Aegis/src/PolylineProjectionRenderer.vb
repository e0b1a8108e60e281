' Draws a stored 3D polyline as a connected line on screen using a configurable line style. Draw
' projects the polyline through the given plane and viewport and strokes it with a pen built from
' DisplayStyle. Edits made inside the style object are forwarded as a DisplayStyle property
' change, so a listener sees them the same as a replacement.
Imports System.Drawing.Drawing2D

Public Class PolylineProjectionRenderer
    Inherits Aegis.Rendering.SceneItem

#Region " ProjectionPolyline "

    Private _ProjectionPolyline As UUBase.Common.Math.Geometry.Polyline

    Public Sub New(projection_polyline As UUBase.Common.Math.Geometry.Polyline)
        _ProjectionPolyline = projection_polyline
    End Sub

#End Region

#Region " DisplayStyle "

    Public Const PI_LINE_STYLE As String = "DisplayStyle"

    Private _DisplayStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Property DisplayStyle As UUBase.Common.ObjectStyles.LineStyle2
        Get
            ' The first read creates a default style (semi-transparent blue, width 1, solid)
            ' through the setter, so the handler is attached and a change notification is raised.
            If _DisplayStyle Is Nothing Then
                Me.DisplayStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(150, Color.Blue), 1.0F, DashStyle.Solid)
            End If
            Return Me._DisplayStyle
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.LineStyle2)
            ' An equal value returns early, which avoids unhooking and rehooking the same handler.
            If Object.Equals(value, Me._DisplayStyle) Then Return
            ' Unhook the old style before swapping so that only the current style forwards its
            ' changes.
            If Me._DisplayStyle IsNot Nothing Then
                RemoveHandler Me._DisplayStyle.PropertyChanged, AddressOf _DisplayStyle_PropertyChanged
            End If
            Me._DisplayStyle = value
            If Me._DisplayStyle IsNot Nothing Then
                AddHandler Me._DisplayStyle.PropertyChanged, AddressOf _DisplayStyle_PropertyChanged
            End If
            OnPropertyChanged(PI_LINE_STYLE)
        End Set
    End Property

#End Region

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal viewport As UUBase.Rendering.Viewport, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal base_units As Boolean)
        If Me.Show Then
            If _ProjectionPolyline Is Nothing Then Return
            Dim screen_pll As UUBase.Common.Math.Geometry.PolylineF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(_ProjectionPolyline, plane, viewport)
            Using line_pen As Pen = New Pen(Me.DisplayStyle.Color, Me.DisplayStyle.Thickness) With {
            .DashStyle = Me.DisplayStyle.DashStyle
        }
                ' GDI+ DrawLines needs at least two points, so a projected polyline with fewer
                ' points throws here.
                g.DrawLines(line_pen, screen_pll.Points.ToArray)
            End Using
        End If
    End Sub

#Region " Methods "


    Private Sub _DisplayStyle_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_LINE_STYLE)
    End Sub

#End Region

End Class
