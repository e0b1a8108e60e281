' When the selected color has zero alpha, swaps the editor image for a new bitmap of equal size
' before normal painting.
Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls

Friend Class ColorPickerEditor
   Inherits GridColorPickerEditControl

   Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      Dim col As Color = SelectedColor
      If col.A = 0 Then
         Dim oldImage As Image = Me.Image
         Me.Image = New Bitmap(oldImage.Width, oldImage.Height, e.Graphics)
         ' The replaced image is disposed here.
         oldImage.Dispose()
      End If

      MyBase.OnPaint(e)
   End Sub
End Class
End Namespace
