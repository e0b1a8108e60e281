' Client panel that keeps its scroll position when a child control gets focus and turns Ctrl plus
' the mouse wheel into zoom events.
Imports CalteNor.Components

Public Class NoScrollClientPanel
  Inherits CalteNor.Components.ClientPanel

  Public Event ZoomIn As ZoomInEventHandler
  Public Event ZoomOut As ZoomOutEventHandler


  Protected Overrides Function ScrollToControl(activeControl As System.Windows.Forms.Control) As System.Drawing.Point
    ' Returning the current display location means the panel does not scroll to the focused
    ' control.
    Return DisplayRectangle.Location
  End Function

  Protected Overrides Sub OnMouseWheel(e As System.Windows.Forms.MouseEventArgs)
    ' Only Ctrl on its own zooms, so Ctrl+Shift scrolls normally. A wheel delta of zero counts as
    ' zoom out, and Alt on its own swallows the wheel.
    If (Control.ModifierKeys = Keys.Control) Then
      'Handle as zoom in/zoom out
      If e.Delta > 0 Then
        RaiseEvent ZoomIn(Me, New EventArgs)
      Else
        RaiseEvent ZoomOut(Me, New EventArgs)
      End If
    ElseIf (Control.ModifierKeys = Keys.Alt) Then
      'Prevent normal scroll on ALT key
    Else
      'Normal scrolling
      MyBase.OnMouseWheel(e)
    End If
  End Sub

  Public Delegate Sub ZoomInEventHandler(sender As Object, e As EventArgs)
  Public Delegate Sub ZoomOutEventHandler(sender As Object, e As EventArgs)
End Class
