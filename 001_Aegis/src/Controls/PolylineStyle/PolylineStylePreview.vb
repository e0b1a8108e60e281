' Paints a preview of a line style: a white panel with one horizontal line drawn from a
' LineStyle2's color, thickness and dash style, with a grey wash over it while the control is
' disabled. Color, Thickness and DashStyle read and write through Style, whose getter creates a
' default LineStyle2 on first use. Every change to the style object then triggers a repaint
' through its PropertyChanged handler, whether the change is made here or by other code holding
' the same object.
Imports System.ComponentModel
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.ObjectStyles

Namespace Controls.PolylineStyle
Public Class PolylineStylePreview
    Public Const PiColor As String = "Color"
    Public Const PiThickness As String = "Thickness"
    Public Const PiDashStyle As String = "DashStyle"
    Public Const PiStyle As String = "Style"

    ''' <summary>
    ''' Backing style; it stays Nothing until Style is read or assigned, and while it is Nothing the
    ''' paint step draws nothing.
    ''' </summary>
    Private mStyle As LineStyle2

    Public Property Color As Color
        Get
            Return Style.Color
        End Get
        Set(ByVal value As Color)
            ' Reading Style first creates mStyle if needed, so the write through mStyle on the
            ' next line never meets Nothing.
            If Style.Color <> value Then
                mStyle.Color = value
                Invalidate()

            End If
        End Set
    End Property

    Public Property Thickness As Single
        Get
            Return Style.Thickness
        End Get
        Set(ByVal value As Single)
            ' Changes smaller than 0.0001 count as equal, so going from 1.5 to 1.50005 neither
            ' stores the value nor repaints.
            If Math.Abs(Style.Thickness - value) >= 0.0001 Then
                mStyle.Thickness = value
                Invalidate()

            End If
        End Set
    End Property

    Public Property DashStyle As Drawing2D.DashStyle
        Get
            Return Style.DashStyle
        End Get
        Set(ByVal value As Drawing2D.DashStyle)
            If Style.DashStyle <> value Then
                mStyle.DashStyle = value
                Invalidate()

            End If
        End Set
    End Property

    Public Property Style As LineStyle2
        Get
            If mStyle Is Nothing Then
                mStyle = New LineStyle2
                AddHandler mStyle.PropertyChanged, AddressOf DisplayPropertyChanged
            End If
            Return mStyle
        End Get
        Set(ByVal value As LineStyle2)
            ' The old style is unhooked before it is replaced, so later edits to it no longer
            ' repaint this control; assigning Nothing leaves the preview blank.
            If mStyle IsNot Nothing Then
                RemoveHandler mStyle.PropertyChanged, AddressOf DisplayPropertyChanged
            End If

            mStyle = value

            If mStyle IsNot Nothing Then
                AddHandler mStyle.PropertyChanged, AddressOf DisplayPropertyChanged
            End If

            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' In the designer nothing is painted at all, not even the base paint.
        If Not DesignMode Then
            MyBase.OnPaint(e)

            If mStyle IsNot Nothing Then
                e.Graphics.Clear(Color.White)
                ' draw line

                ' either of width or color is too small -> no line rendering
                If mStyle.Thickness > 0.01 AndAlso mStyle.Color <> Color.Transparent Then
                    ' The line is drawn only when thickness exceeds 0.01 and the color is not
                    ' Transparent; it runs across the full width at mid-height, so a 40-pixel-high
                    ' control gets it at y = 20.
                    Using gp As Pen = New Pen(mStyle.Color, mStyle.Thickness) With {.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset, .DashStyle = mStyle.DashStyle}
                        ' using a SafeDrawLine is important (DPI-awareness issues)
                        e.Graphics.DrawSafeLine(gp, 0, Height / 2, Width, Height / 2)
                    End Using
                End If

                ' FillRectangle for Transparency
                If Not Enabled Then
                    ' Alpha 200 of 255 lays a mostly opaque grey wash over the whole client area
                    ' to mark the disabled state.
                    Using overlayBrush As New SolidBrush(Color.FromArgb(200, Color.LightGray))
                        e.Graphics.FillRectangle(overlayBrush, New Rectangle(0, 0, Width, Height))
                    End Using
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Public so it can serve as an event handler; any property change on the current style
    ''' repaints the preview.
    ''' </summary>
    Public Sub DisplayPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Invalidate()
    End Sub

End Class
End Namespace
