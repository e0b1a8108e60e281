' A DotNetBar button that holds one color, draws a swatch of it on its face and builds a drop-down
' of color choices from its settings. Setting SelectedColor redraws the swatch, rebuilds the
' drop-down, writes back any "SelectedColor" data binding and then raises SelectedColorChanged.
' Each drop-down item's handler assigns SelectedColor, so every pick flows through that one
' setter. The size setters and ColorIndicatorPadding only redraw the swatch.
Imports DevComponents.DotNetBar
''' <summary>
''' Represents a color picker button control.
''' </summary>
Public Class CustomColorPickerButton
    Inherits ButtonX

    ''' <summary>
    ''' Occurs when selected color has changed.
    ''' </summary>
    Public Event SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Represents SelectedColor property name.
    ''' </summary>
    Public Const PI_SELECTED_COLOR As String = "SelectedColor"

    ''' <summary>
    ''' Raise SelectedColorChanged event.
    ''' </summary>
    Public Sub OnSelectedColorChanged()
        ' The binding is looked up by the same literal name as PI_SELECTED_COLOR. WriteValue
        ' pushes the new color to the bound source before SelectedColorChanged listeners run.
        Dim b As Binding = Me.DataBindings.Item("SelectedColor")
        If Not b Is Nothing Then b.WriteValue()
        RaiseEvent SelectedColorChanged(Me, New EventArgs())
    End Sub
    Private _SelectedColor As Color

    ''' <summary>
    ''' Gets or sets currently selected color.
    ''' </summary>
    Public Shadows Property SelectedColor() As Color
        Get
            Return _SelectedColor
        End Get
        Set(ByVal value As Color)
            ' This early return stops a loop. Handlers added in SetupControl assign SelectedColor,
            ' and the setter then calls SetupControl again. An unchanged value does nothing: no
            ' redraw, no rebuild and no event.
            If (value = _SelectedColor) Then Return
            _SelectedColor = value
            ' The swatch is redrawn and the drop-down rebuilt before the binding write and the
            ' event, so listeners see the updated button.
            Me.SetupColorIndicatorImage()
            Me.SetupControl()
            OnSelectedColorChanged()
        End Set
    End Property

    Private _AllowNoColor As Boolean

    ''' <summary>
    ''' Gets or sets whether color picker button provides no color choice.
    ''' </summary>
    Public Property AllowNoColor() As Boolean
        Get
            Return _AllowNoColor
        End Get
        Set(ByVal value As Boolean)
            If (value = _AllowNoColor) Then Return
            _AllowNoColor = value
            Me.SetupControl()
        End Set
    End Property

    Private _ShowTransparencyOptions As Boolean

    ''' <summary>
    ''' Gets or sets whether control provides opacity settings.
    ''' </summary>
    Public Property ShowTransparencyOptions() As Boolean
        Get
            Return _ShowTransparencyOptions
        End Get
        Set(ByVal value As Boolean)
            If (value = _ShowTransparencyOptions) Then Return
            _ShowTransparencyOptions = value
            Me.SetupControl()
        End Set
    End Property

    Private _ColorIndicatorPadding As Integer

    ''' <summary>
    ''' Gets or sets padding for the color indicator image drawn on the button.
    ''' </summary>
    Public Property ColorIndicatorPadding() As Integer
        Get
            Return _ColorIndicatorPadding
        End Get
        Set(ByVal value As Integer)
            ' There is no equality check here, so every assignment redraws the swatch, even with
            ' the same value.
            _ColorIndicatorPadding = value
            Me.SetupColorIndicatorImage()
        End Set
    End Property

    ''' <summary>
    ''' Shadows Size
    ''' </summary>
    Public Overloads Property [Size]() As Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As Size)
            MyBase.Size = value
            Me.SetupColorIndicatorImage()
        End Set
    End Property

    ''' <summary>
    ''' Shadows width
    ''' </summary>
    Public Overloads Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            MyBase.Width = value
            Me.SetupColorIndicatorImage()
        End Set
    End Property

    ''' <summary>
    ''' Shadows height
    ''' </summary>
    Public Overloads Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            Me.SetupColorIndicatorImage()
        End Set
    End Property

    ''' <summary>
    ''' Shadows Text property
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            ' Reads always give an empty string and writes are dropped, so no caption is kept
            ' through this property.
            Return String.Empty
        End Get
        Set(ByVal value As String)
            ' Ignore
        End Set
    End Property

    Public Sub ColorItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' A sender that is not a ColorItem is ignored, and SelectedColor stays as it is.
        Dim ci As ColorItem = TryCast(sender, ColorItem)
        If Not ci Is Nothing Then
            Me.SelectedColor = ci.Color
        End If
    End Sub

    ''' <summary>
    ''' Sets up control UI.
    ''' </summary>
    Public Sub SetupControl()

        ' Clearing first means each call replaces the whole drop-down. Items from earlier calls,
        ' and the handlers attached to them, are no longer in SubItems.
        MyBase.SubItems.Clear()

        Dim rgb As New RBGColorItems
        rgb.SelectedColor = Me.SelectedColor
        ' The current alpha is kept unless it is zero. For example, with current ARGB(128,255,0,0)
        ' and blue picked, the result is ARGB(128,0,0,255). From Transparent, the picked color is
        ' taken as is.
        AddHandler rgb.SelectedColorChanged, New RBGColorItems.SelectedColorChangedEventHandler(
            Sub() Me.SelectedColor = If(Me.SelectedColor.A = 0,
                          rgb.SelectedColor, Color.FromArgb(Me.SelectedColor.A, rgb.SelectedColor)))

        MyBase.SubItems.AddRange(rgb.MenuItems.ToArray())

        If (Me.AllowNoColor) Then

            Dim noColorItem As New NoColorItem
            ' Transparent has alpha 0, so after this choice the next RGB or more-colors pick keeps
            ' that color's own alpha.
            AddHandler noColorItem.Click, New EventHandler(Sub() Me.SelectedColor = Color.Transparent)

            MyBase.SubItems.Add(noColorItem)

        End If

        Dim colors As New MoreColorsItem()

        ' This uses the same alpha-keeping rule as the RGB items above.
        AddHandler colors.SelectedColorChanged, New EventHandler(Of MoreColorsItem.ColorChangedEventargs)(
            Sub() Me.SelectedColor = If(Me.SelectedColor.A = 0,
                          colors.SelectedColor, Color.FromArgb(Me.SelectedColor.A, colors.SelectedColor)))

        MyBase.SubItems.Add(colors)

        If ShowTransparencyOptions Then

            Dim it As New OpacityItem
            ' The opacity item starts from the current color and alpha. Its result replaces
            ' SelectedColor whole, alpha included.
            it.SelectedColor = Me.SelectedColor
            it.SelectedAlpha = Me.SelectedColor.A
            it.BeginGroup = True

            AddHandler it.SelectedOpacityChanged, New OpacityItem.SelectedOpacityChangedEventHandler(Sub() Me.SelectedColor = it.SelectedColor)

            MyBase.SubItems.Add(it)

        End If

    End Sub

    ''' <summary>
    ''' Creates image to indicate curently selected color.
    ''' </summary>
    Public Sub SetupColorIndicatorImage()
        ' Height and Width here are this class's properties, which read the base size.
        If Height < 0 OrElse Width < 0 Then
            Return
        End If

        ' For example, a size of 80x24 with padding 2 gives a width of 80-12-6=62 and a height of
        ' 24-4=20. If either value is not positive, no image is made.
        Dim imageWidth As Integer = Size.Width - 12 - (2 * _ColorIndicatorPadding + 2)

        Dim imageHeight As Integer = Size.Height - (2 * _ColorIndicatorPadding)
        If imageHeight <= 0 Then
            Return
        End If

        If imageWidth > 0 Then
            Dim img As New Bitmap(imageWidth, imageHeight)
            Using g As Graphics = Graphics.FromImage(img), p As New Pen(Color.Black), br As New SolidBrush(Me._SelectedColor)
                ' Alpha 0 draws only a one-pixel black outline. Otherwise the fill is inset by one
                ' pixel and then outlined.
                If _SelectedColor.A = 0 Then
                    g.DrawRectangle(p, 0, 0, (imageWidth - 1), (imageHeight - 1))
                Else
                    g.FillRectangle(br, 1, 1, (imageWidth - 2), (imageHeight - 2))
                    g.DrawRectangle(p, 0, 0, (imageWidth - 1), (imageHeight - 1))
                End If
            End Using
            ReplaceImage(Me, img)
        End If
    End Sub

End Class
