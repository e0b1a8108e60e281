' Builds a DotNetBar button whose icon shows the chosen color and whose drop-down holds color
' choices. SetupControl fills the sub-items with the menu items of an RBGColorItems picker,
' followed by a MoreColorsItem built with the caller's handler. A pick in the RBG items feeds back
' into SelectedColor. Each real change of SelectedColor rebuilds the icon through
' SelectedColorImage and raises SelectedColorChanged.
Imports DevComponents.DotNetBar
Imports System.ComponentModel


<System.ComponentModel.LicenseProviderAttribute(GetType(UUBase.License.MyLicenseProvider))> _
Public Class CustomColorPickerButtonItem
    Inherits ButtonItem

    Public Event SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private selected_color As Color = Color.Black
    Public Property SelectedColor() As Color
        Get
            Return selected_color
        End Get
        Set(ByVal value As Color)
            ' Assigning the same color does nothing, so no icon rebuild and no event follow.
            If value = selected_color Then Return
            selected_color = value
            Me.Image = SelectedColorImage(selected_color)
            RaiseEvent SelectedColorChanged(Me, New EventArgs())
        End Set
    End Property

    Public Sub New(ByVal colorChangedHandler As EventHandler(Of MoreColorsItem.ColorChangedEventargs))
        SetupControl(colorChangedHandler)
        Me.Image = SelectedColorImage(selected_color)
    End Sub

    Public Sub SetupControl(ByVal colorChangedHandler As EventHandler(Of MoreColorsItem.ColorChangedEventargs))

        Me.SubItems.Clear()
        Dim rbg_picker As New RBGColorItems With {.SelectedColor = Me.SelectedColor}
        AddHandler rbg_picker.SelectedColorChanged, Sub()
                                                        ' Keeps the button's current alpha unless that alpha
                                                        ' is zero. With alpha 128 and a red pick the result
                                                        ' is ARGB(128,255,0,0); with alpha 0 the picked
                                                        ' color is taken whole.
                                                        Me.SelectedColor = If(Me.SelectedColor.A = 0, rbg_picker.SelectedColor, Color.FromArgb(Me.SelectedColor.A, rbg_picker.SelectedColor))
                                                    End Sub
        Me.SubItems.AddRange(rbg_picker.MenuItems.ToArray)

        Dim moreColorsMenuButton As New MoreColorsItem(colorChangedHandler)
        Me.SubItems.Add(moreColorsMenuButton)

    End Sub

    Public Function SelectedColorImage(ByVal selected_color As Color) As Image

        Dim border_g As Graphics
        Dim bm As Bitmap

        Dim base_image As Image = My.Resources.font_selected_color_16x16
        bm = New Bitmap(base_image)
        border_g = Graphics.FromImage(bm)
        Dim w As Integer = base_image.Width
        Dim h As Integer = base_image.Height
        Using whiteBrush As New SolidBrush(Color.White)
            ' The strip covers rows 12 to 16. White goes down first so that a translucent selected
            ' color blends over white rather than over the icon.
            border_g.FillRectangle(whiteBrush, New Rectangle(0, 12, w, 5))

        End Using

        Using b As New SolidBrush(selected_color)
            border_g.FillRectangle(b, New Rectangle(0, 12, w, 5))
        End Using

        border_g.Dispose()
        base_image.Dispose()
        Return bm
    End Function


End Class
