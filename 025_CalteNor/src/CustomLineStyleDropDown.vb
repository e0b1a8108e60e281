' A DotNetBar button whose dropdown edits one line style: color, transparency, dash pattern and
' thickness, all stored in a single LineStyle2 object. SetupControl builds the dropdown from the
' Show* and AllowNoColor flags and wires each sub-item's change event back into a Selected*
' property. Those setters update the shared style, raise their specific event and then
' SelectedLineStyleChanged, and rebuild the sub-items so they show the new selection. ImageSource
' must be set before any color or whole-style change, because redrawing the button image copies
' that source bitmap.
Option Strict On
Imports DevComponents.DotNetBar
Imports System.Drawing.Drawing2D

Public Class CustomLineStyleDropDown
    Inherits ButtonItem
    Public Event SelectedColorChanged(ByVal sender As CustomLineStyleDropDown, ByVal e As EventArgs)
    Public Event SelectedDashStyleChanged(ByVal sender As CustomLineStyleDropDown, ByVal e As EventArgs)
    Public Event SelectedLineThicknessChanged(ByVal sender As CustomLineStyleDropDown, ByVal e As EventArgs)
    Public Event SelectedLineStyleChanged(ByVal sender As CustomLineStyleDropDown, ByVal e As EventArgs)
    ''' <summary>
    ''' Unmarked picture kept apart from Image, so each redraw stamps the swatch onto a clean copy
    ''' instead of onto the previous swatch.
    ''' </summary>
    Private source_image_ As Image
    Private allow_no_color As Boolean
    Public Const PI_LINESTYLE As String = "SelectedLineStyle"
    ''' <summary>
    ''' Backing store for every Selected* property; it is created on first read by
    ''' SelectedLineStyle.
    ''' </summary>
    Private selectedLE2 As UUBase.Common.ObjectStyles.LineStyle2
    Private _showtransparency As Boolean
    ''' <summary>
    ''' Gets or sets whether transparency options are available
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowTransparencyOptions() As Boolean
        Get
            Return _showtransparency
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change rebuilds the dropdown, so setting the same value again costs
            ' nothing.
            If value <> _showtransparency Then
                _showtransparency = value
                SetupControl()
            End If
        End Set
    End Property

    Private _showcolor As Boolean
    ''' <summary>
    ''' Gets or sets whether color options are shown in the dropdown
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowColorOptions() As Boolean
        Get
            Return _showcolor
        End Get
        Set(ByVal value As Boolean)
            If value <> _showcolor Then
                _showcolor = value
                SetupControl()
            End If
        End Set
    End Property

    Private _showls As Boolean
    ''' <summary>
    ''' Gets or sets whether line style options are shown in the dropdown
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowLineStyleOptions() As Boolean
        Get
            Return _showls
        End Get
        Set(ByVal value As Boolean)
            If value = _showls Then Exit Property
            _showls = value
            SetupControl()
        End Set
    End Property

    Private _showlw As Boolean
    ''' <summary>
    ''' Gets or sets whether line width options are shown in the dropdown
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowLineWidthOptions() As Boolean
        Get
            Return _showlw
        End Get
        Set(ByVal value As Boolean)
            If value = _showlw Then Exit Property
            _showlw = value
            SetupControl()
        End Set
    End Property


    ''' <summary>
    ''' Discards all sub-items and recreates them in a fixed order: color swatches, no-color, more
    ''' colors, opacity, dash, width. Each new item is seeded from the current selection, so the
    ''' menu always reflects the stored style.
    ''' </summary>
    Public Sub SetupControl()
        SubItems.Clear()

        If ShowColorOptions Then

            Dim rbg_items As New RBGColorItems
            rbg_items.SelectedColor = SelectedColor
            AddHandler rbg_items.SelectedColorChanged, AddressOf SelectRBGColor
            SubItems.AddRange(rbg_items.MenuItems.ToArray)

        End If

        ' Shown whenever AllowNoColor is set, even when the other color options are hidden.
        If allow_no_color Then
            Dim nci As New NoColorItem
            AddHandler nci.Click, AddressOf SelectNoColor
            SubItems.Add(nci)
        End If

        If ShowColorOptions Then
            Dim more_color_item As New MoreColorsItem
            AddHandler more_color_item.SelectedColorChanged, AddressOf UpdateSelectedColor
            SubItems.Add(more_color_item)

        End If

        If ShowTransparencyOptions Then
            Dim ope_item As New OpacityItem()
            ope_item.SelectedColor = Me.SelectedColor
            ope_item.SelectedAlpha = Me.SelectedColor.A
            ' Starts a separator group so the opacity control stands apart from the color entries
            ' above it.
            ope_item.BeginGroup = True
            SubItems.Add(ope_item)
            AddHandler ope_item.SelectedOpacityChanged, AddressOf SelectTransparencyChanged
        End If

        If ShowLineStyleOptions Then
            Dim dsi As New DashStyleItem
            dsi.SelectedDashStyle = SelectedDashStyle
            AddHandler dsi.SelectedDashChanged, AddressOf UpdateSelectedDash
            SubItems.Add(dsi)
        End If

        If ShowLineWidthOptions Then
            Dim lwi As New LineWidthItem
            lwi.SelectedLineWeight = SelectedLineThickness
            AddHandler lwi.SelectedWidthChanged, AddressOf UpdateSelectedLineThickness
            SubItems.Add(lwi)
        End If

    End Sub
    Private Sub SelectTransparencyChanged(ByVal sender As Object)
        SelectedColor = CType(sender, OpacityItem).SelectedColor
    End Sub


    Private Sub SelectRBGColor(ByVal sender As Object)
        With CType(sender, RBGColorItems)
            ' Keeps the current alpha unless the current color is fully transparent. Example:
            ' current alpha 128, pick red (255,0,0) gives (128,255,0,0); after no color (A=0), the
            ' swatch's own alpha is taken, so the line becomes visible again.
            SelectedColor = If(SelectedColor.A = 0, .SelectedColor, Color.FromArgb(SelectedColor.A, .SelectedColor))
        End With
    End Sub
    Private Sub UpdateSelectedColor(ByVal sender As Object, ByVal e As MoreColorsItem.ColorChangedEventargs)
        With CType(sender, MoreColorsItem)
            ' Same alpha rule as the swatch handler, for colors chosen in the extended picker.
            SelectedColor = If(SelectedColor.A = 0, .SelectedColor, Color.FromArgb(SelectedColor.A, .SelectedColor))
        End With
    End Sub
    Private Sub UpdateSelectedDash(ByVal sender As Object)
        With CType(sender, DashStyleItem)
            SelectedDashStyle = .SelectedDashStyle
        End With
    End Sub
    Private Sub UpdateSelectedLineThickness(ByVal sender As Object)
        With CType(sender, LineWidthItem)
            ' The width item's weight is converted to Single to match the style's thickness.
            SelectedLineThickness = CSng(.SelectedLineWeight)
        End With
    End Sub
    Private Sub SelectNoColor(ByVal sender As Object, ByVal e As EventArgs)
        ' Transparent has alpha 0, which makes the next swatch pick take the swatch's full alpha.
        SelectedColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Order matters: the button image is redrawn first, then the specific and general events fire,
    ''' then the dropdown is rebuilt; handlers therefore run while the old sub-items are still in
    ''' place.
    ''' </summary>
    Public Sub OnSelectedColorChanged()

        Image = SelectedColorImage(SelectedColor, ImageSource)

        RaiseEvent SelectedColorChanged(Me, New EventArgs())

        RaiseEvent SelectedLineStyleChanged(Me, New EventArgs())

        SetupControl() ' we have to rebuild the May 17 2018

    End Sub

    ''' <summary>
    ''' No image redraw here, since the button image shows only the color.
    ''' </summary>
    Public Sub OnSelectedThicknessChanged()

        RaiseEvent SelectedLineThicknessChanged(Me, New EventArgs())
        RaiseEvent SelectedLineStyleChanged(Me, New EventArgs())

        SetupControl()

    End Sub

    Public Sub OnSelectedDashChanged()

        RaiseEvent SelectedDashStyleChanged(Me, New EventArgs())

        RaiseEvent SelectedLineStyleChanged(Me, New EventArgs())

        SetupControl()

    End Sub

    ''' <summary>
    ''' Used when the whole style object is replaced, so only the general event fires, not the
    ''' color, dash or thickness events.
    ''' </summary>
    Public Sub OnSelectedLineStyleChanged()
        Image = SelectedColorImage(SelectedColor, ImageSource)

        RaiseEvent SelectedLineStyleChanged(Me, New EventArgs())

        SetupControl()

    End Sub
    ' make it not appear in the editor
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Shadows Property Image() As System.Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    Public Property ImageSource() As System.Drawing.Image
        Get
            Return source_image_
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' Storing the source redraws the button at once with the current color.
            source_image_ = value
            Image = SelectedColorImage(SelectedColor, value)
        End Set
    End Property

    ''' <summary>
    ''' Turning this on or off adds or removes the no-color entry by rebuilding the dropdown.
    ''' </summary>
    Public Property AllowNoColor() As Boolean
        Get
            Return allow_no_color
        End Get
        Set(ByVal value As Boolean)
            If value <> allow_no_color Then
                allow_no_color = value
                SetupControl()
            End If
        End Set
    End Property


    Public Property SelectedLineStyle() As UUBase.Common.ObjectStyles.LineStyle2
        Get
            ' A default style is created lazily, so the getters below never see Nothing.
            If selectedLE2 Is Nothing Then selectedLE2 = New UUBase.Common.ObjectStyles.LineStyle2
            Return selectedLE2
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.LineStyle2)
            ' Nothing is ignored; assigning the current instance again still redraws and raises
            ' the event, since no equality check is made.
            If Not value Is Nothing Then
                selectedLE2 = value
                OnSelectedLineStyleChanged()
            End If
        End Set
    End Property

    Public Property SelectedColor() As Color
        Get
            Return SelectedLineStyle.Color
        End Get
        Set(ByVal value As Color)
            ' Color equality also compares name and kind, so a named color and an ARGB color with
            ' the same channels count as different and trigger a change.
            If value <> SelectedLineStyle.Color Then
                SelectedLineStyle.Color = value
                OnSelectedColorChanged()
            End If
        End Set
    End Property

    Public Property SelectedDashStyle() As DashStyle
        Get
            Return SelectedLineStyle.DashStyle
        End Get
        Set(ByVal value As DashStyle)
            ' Equal dash styles are skipped, so no event or rebuild follows.
            If value <> SelectedLineStyle.DashStyle Then
                SelectedLineStyle.DashStyle = value
                OnSelectedDashChanged()
            End If
        End Set
    End Property

    Public Property SelectedLineThickness() As Single
        Get
            Return SelectedLineStyle.Thickness
        End Get
        Set(ByVal value As Single)
            ' Differences below 0.0001 are treated as equal; setting 1.00005 over 1 changes
            ' nothing and raises no event.
            If System.Math.Abs(SelectedLineStyle.Thickness - value) < 0.0001 Then Exit Property
            SelectedLineStyle.Thickness = value
            OnSelectedThicknessChanged()
        End Set
    End Property

    ''' <summary>
    ''' Returns a new bitmap that the caller owns; the source image is only copied, never drawn on.
    ''' </summary>
    Public Function SelectedColorImage(ByVal selected_color As Color, ByVal source_image As Image) As Image

        Dim square_image As Bitmap

        square_image = New Bitmap(source_image)

        With Graphics.FromImage(square_image)

            ' Painting white first makes a semi-transparent color blend over white instead of over
            ' the icon beneath.
            Using no_color_brush As New SolidBrush(System.Drawing.Color.White)
                .FillRectangle(no_color_brush, New Rectangle(10, 10, 6, 6))
            End Using

            Using selected_color_brush As New SolidBrush(selected_color)
                .FillRectangle(selected_color_brush, New Rectangle(10, 10, 6, 6))
            End Using

            Using black_pen As New Pen(System.Drawing.Brushes.Black)
                ' The outline is offset one pixel up and left of the fill, so it spans pixels 9 to
                ' 15 on each axis around the fill's 10 to 15.
                .DrawRectangle(black_pen, New Rectangle(9, 9, 6, 6))
            End Using
            ' A With block does not dispose its object, so the Graphics is released here before
            ' the bitmap is returned.
            .Dispose()
        End With

        Return square_image
    End Function
End Class
