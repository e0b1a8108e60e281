' Draws a drag-selection rectangle over the scene and reports it when the drag ends. A left-button
' press stores the anchor point, and each move with the left button held rebuilds the rectangle
' from that anchor and the cursor. On release the rectangle is sent out through
' SelectionRectangleDefined and both fields are cleared. Draw paints whatever rectangle is
' current, as a faint fill with a blue outline.
Imports UUBase.Rendering
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Extensions.SystemGraphics

Partial Public Class RectangularSelectionOverlay

 Inherits Rendering.SceneItem

 Public Event SelectionRectangleDefined(sender As Object, e As RectangleDefinedEventArgs)
 <CLSCompliant(False)>
 Public Overrides Sub Draw(g As Drawing.Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)

  MyBase.Draw(g, viewport, plane, base_units)

  ' An empty rectangle means no drag is in progress, so nothing is drawn before the first move or
  ' after a release clears it.
  If rectangle.IsEmpty Then

   Return
  End If

  ' Rounding to integer pixels lets the fill and the outline share the same edges.
  Dim r = Drawing.Rectangle.Round(rectangle)

  ' Alpha 25 out of 255 keeps the fill faint, so the scene underneath stays visible.
  Using brush As New Drawing.SolidBrush(Drawing.Color.FromArgb(25, Drawing.Color.CornflowerBlue))

   g.FillRectangle(brush, r)
  End Using

  Using pen As New Drawing.Pen(Drawing.Color.Blue)

   g.DrawSafeRectangle(pen, r)
  End Using
 End Sub

 Public Overrides Sub OnMouseMove(e As Windows.Forms.MouseEventArgs, viewport As Viewport)

  ' This needs the anchor set by OnMouseDown. A press at exactly (0,0) leaves start_point equal to
  ' Empty, so that drag is not tracked.
  If viewport IsNot Nothing AndAlso Not start_point.IsEmpty AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

   rectangle = GDIHelper.RectangleFFromTwoPoints(start_point, e.Location)
  End If
 End Sub

 Public Overrides Sub OnMouseDown(e As Windows.Forms.MouseEventArgs, viewport As Viewport)

  MyBase.OnMouseDown(e, viewport)

  If viewport IsNot Nothing AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

   start_point = e.Location
  End If
 End Sub

 Public Overrides Sub OnMouseUp(e As Windows.Forms.MouseEventArgs, viewport As Viewport)

  MyBase.OnMouseUp(e, viewport)

  ' A click with no movement leaves the rectangle empty, so no event is raised and start_point
  ' stays set until the next press overwrites it.
  If viewport IsNot Nothing AndAlso Not rectangle.IsEmpty AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

   RaiseEvent SelectionRectangleDefined(Me, New RectangleDefinedEventArgs(rectangle))

   ' Clearing both fields hides the rectangle on the next Draw, and the next drag needs a fresh
   ' press.
   start_point = Nothing
   rectangle = Nothing
  End If
 End Sub

 Private start_point As PointF
 Private rectangle As RectangleF

 Partial Public Class RectangleDefinedEventArgs

  Inherits EventArgs

  Public Property Rectangle As RectangleF

  Public Sub New(rectangle As RectangleF)
   Me.Rectangle = rectangle
  End Sub
 End Class
End Class
