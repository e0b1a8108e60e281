' Turns a drop-down button into a picker for a FillStyle's background color, and draws the current
' color as the button's image. Setting SelectedFillStyle or SelectedBackgroundColor, or a
' PropertyChanged from the held FillStyle, leads to one of the two On methods. These redraw the
' image, raise the change events and call SetupControl. SetupControl rebuilds the drop-down from
' scratch, so each new menu item starts from the current color, and its handler writes back
' through SelectedBackgroundColor. The option properties call SetupControl only when their value
' actually changes.
Option Explicit On
Option Strict On

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.ColorPickerDropDown
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common


Public Class CustomFillStylePickerButton
    Inherits ButtonX

    Event SelectedBackgroundColorChanged As SelectedBackgroundColorChangedEventHandler
    Event SelectedFillStyleChanged As SelectedFillStyleChangedEventHandler

    ''' <summary>
    ''' Raises both events because a background color change is also a change of the fill style.
    ''' SetupControl runs last so the rebuilt items start from the new color.
    ''' </summary>
    Public Sub OnSelectedBackgroundColorChanged()
        Me.UpdateSelectionImage()
        RaiseEvent SelectedBackgroundColorChanged(Me, New EventArgs)
        RaiseEvent SelectedFillStyleChanged(Me, New EventArgs)
        Me.SetupControl()
    End Sub

    ''' <summary>
    ''' Used when the fill style object is replaced or reports a change, and raises only the fill
    ''' style event.
    ''' </summary>
    Public Sub OnSelectedLineStyleChanged()
        Me.UpdateSelectionImage()
        RaiseEvent SelectedFillStyleChanged(Me, New EventArgs)
        Me.SetupControl()
    End Sub

    Public Shadows Property AllowNoColor As Boolean
        Get
            Return Me._allowNoColor
        End Get
        Set(value As Boolean)
            If Not value = Me._allowNoColor Then
                Me._allowNoColor = value
                Me.SetupControl()
            End If
        End Set
    End Property

    Public Shadows Property NoColorText As String
        Get
            Return Me._noColorText
        End Get
        Set(value As String)
            If Not String.Equals(Me._noColorText, value) Then
                Me._noColorText = value
                Me.SetupControl()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Unlike the other settings, every assignment redraws, even with the same value, and the
    ''' drop-down is left as it is.
    ''' </summary>
    Public Property ColorIndicatorPadding As Integer
        Get
            Return Me._colorIndicatorPadding
        End Get
        Set(value As Integer)
            Me._colorIndicatorPadding = value
            Me.UpdateSelectionImage()
        End Set
    End Property

    Public Const PI_FILLSTYLE As String = "SelectedFillStyle"
    ''' <summary>
    ''' Never returns Nothing, because a FillStyle is created and subscribed to on first read.
    ''' Assigning Nothing is ignored. Assigning a style moves the PropertyChanged subscription from
    ''' the old object to the new one, so edits made elsewhere to the held style still refresh this
    ''' button.
    ''' </summary>
    Public Property SelectedFillStyle As FillStyle
        Get
            If Me._selectedLineStyle Is Nothing Then
                Me._selectedLineStyle = New FillStyle
                AddHandler Me._selectedLineStyle.PropertyChanged, AddressOf SelectedFillStyle_Changed
            End If
            Return Me._selectedLineStyle
        End Get
        Set(value As FillStyle)
            If value IsNot Nothing Then
                If Me._selectedLineStyle IsNot Nothing Then
                    RemoveHandler Me._selectedLineStyle.PropertyChanged, AddressOf SelectedFillStyle_Changed
                End If
                Me._selectedLineStyle = value
                If Me._selectedLineStyle IsNot Nothing Then
                    AddHandler Me._selectedLineStyle.PropertyChanged, AddressOf SelectedFillStyle_Changed
                End If
                Me.OnSelectedLineStyleChanged()
            End If
        End Set
    End Property
    Private _selectedLineStyle As FillStyle

    ''' <summary>
    ''' Stored in SelectedFillStyle rather than in a field, so reading it may create the fill style.
    ''' Assigning an equal value raises no events.
    ''' </summary>
    Shadows Property SelectedBackgroundColor As Color
        Get
            Return Me.SelectedFillStyle.BackgroundColor
        End Get
        Set(value As Color)
            If Not value = Me.SelectedFillStyle.BackgroundColor Then
                Me.SelectedFillStyle.BackgroundColor = value
                Me.OnSelectedBackgroundColorChanged()
            End If
        End Set
    End Property

    Property ShowTransparencyOptions As Boolean
        Get
            Return Me._showTransparencyOptions
        End Get
        Set(value As Boolean)
            If Not value = Me._showTransparencyOptions Then
                Me._showTransparencyOptions = value
                Me.SetupControl()
            End If
        End Set
    End Property

    Property ShowColorOptions As Boolean
        Get
            Return Me._showColorOptions
        End Get
        Set(value As Boolean)
            If Not value = Me._showColorOptions Then
                Me._showColorOptions = value
                Me.SetupControl()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the drop-down items of the control.  Should be called after any change.
    ''' </summary>
    Sub SetupControl()
        ' Clearing first means each call yields one fresh set of items. The order below fixes the
        ' menu order: swatches, no color, more colors, then opacity in its own group.
        Me.SubItems.Clear()
        If Me.ShowColorOptions Then
            Dim _colorItems As New RBGColorItems With {.SelectedColor = Me.SelectedBackgroundColor}
            ' A picked swatch keeps the current alpha, unless the current color is fully
            ' transparent, in which case the swatch color is taken unchanged. For example, with
            ' alpha 128, choosing red gives ARGB(128,255,0,0), while after no color, red is taken
            ' as the swatch gives it.
            AddHandler _colorItems.SelectedColorChanged, Sub() Me.SelectedBackgroundColor = If(Me.SelectedBackgroundColor.A = 0, _colorItems.SelectedColor, Color.FromArgb(Me.SelectedBackgroundColor.A, _colorItems.SelectedColor))
            Me.SubItems.AddRange(_colorItems.MenuItems.ToArray)
        End If

        If Me.AllowNoColor Then
            Dim noColorItem As New NoColorItem With {.Text = Me.NoColorText}
            AddHandler noColorItem.Click, AddressOf ColorItems_ClickNoBG
            Me.SubItems.Add(noColorItem)
        End If

        If Me.ShowColorOptions Then
            Dim moreColorsItem As New MoreColorsItem
            ' Follows the same alpha rule as the swatches above.
            AddHandler moreColorsItem.SelectedColorChanged, Sub() Me.SelectedBackgroundColor = If(Me.SelectedBackgroundColor.A = 0, moreColorsItem.SelectedColor, Color.FromArgb(Me.SelectedBackgroundColor.A, moreColorsItem.SelectedColor))
            Me.SubItems.Add(moreColorsItem)
        End If

        If Me.ShowTransparencyOptions Then
            ' Given both the color and its alpha so the item starts at the current opacity. Its
            ' SelectedColor then replaces the whole background color.
            Dim opacityItem As New OpacityItem With {.SelectedColor = Me.SelectedBackgroundColor, .SelectedAlpha = Me.SelectedBackgroundColor.A}
            opacityItem.BeginGroup = True
            AddHandler opacityItem.SelectedOpacityChanged, Sub() Me.SelectedBackgroundColor = opacityItem.SelectedColor
            Me.SubItems.Add(opacityItem)
        End If
    End Sub

    Public Function SelectedColorImage() As Image
        Dim bm As Image
        If Not Me.Height < 0 AndAlso Not Me.Width < 0 Then
            ' The width loses 12 pixels, the padding on both sides and 2 more. For example, Width
            ' 60 with padding 3 gives 60 - 12 - 8 = 40, and Height 24 gives 24 - 6 = 18.
            Dim imageWidth As Integer = Me.Size.Width - 12 - ((2 * ColorIndicatorPadding) + 2)
            Dim imageHeight As Integer = Me.Size.Height - (2 * ColorIndicatorPadding)
            ' A control too small for the padding gets no image at all rather than a zero or
            ' negative size.
            If imageHeight > 0 AndAlso imageWidth > 0 Then
                bm = New Bitmap(imageWidth, imageHeight)
                Using gr As Graphics = Graphics.FromImage(bm), outline As New Pen(Color.Black)

                    ' A fully transparent color, as set by the no color item, is shown as an empty
                    ' outline.
                    If Me.SelectedBackgroundColor.A = 0 Then
                        gr.DrawRectangle(outline, 0, 0, imageWidth - 1, imageHeight - 1)
                    Else
                        Using fill As New SolidBrush(Me.SelectedBackgroundColor)
                            ' The fill is inset by one pixel so the outline drawn after it frames
                            ' it.
                            gr.FillRectangle(fill, 1, 1, imageWidth - 2, imageHeight - 2)
                        End Using
                        gr.DrawRectangle(outline, 0, 0, imageWidth - 1, imageHeight - 1)
                    End If
                End Using
                Return bm
            End If
        End If
        Return Nothing
    End Function

    Private Sub UpdateSelectionImage()
        ' Called after each size, padding or color change so the image tracks all of them.
        ReplaceImage(Me, Me.SelectedColorImage())
    End Sub

    ''' <summary>
    ''' These shadow rather than override the base members, so only assignments made through a
    ''' CustomFillStylePickerButton reference redraw the image. A resize through a ButtonX or
    ''' Control reference does not.
    ''' </summary>
    Public Shadows Property Size As Size
        Get
            Return MyBase.Size
        End Get
        Set(value As Size)
            MyBase.Size = value
            Me.UpdateSelectionImage()
        End Set
    End Property

    Public Shadows Property Width As Integer
        Get
            Return MyBase.Width
        End Get
        Set(value As Integer)
            MyBase.Width = value
            Me.UpdateSelectionImage()
        End Set
    End Property

    Public Shadows Property Height As Integer
        Get
            Return MyBase.Height
        End Get
        Set(value As Integer)
            MyBase.Height = value
            Me.UpdateSelectionImage()
        End Set
    End Property


    ''' <summary>
    ''' Always reads as empty and ignores assignments, which leaves the button face to the color
    ''' image. It is also hidden from the designer and the editor.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), ComponentModel.Browsable(False)> Public Shadows Property Text As String
        Get
            Return String.Empty
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Runs for any PropertyChanged from the held style, whichever property changed.
    ''' </summary>
    Sub SelectedFillStyle_Changed(sender As Object, e As EventArgs)
        Me.OnSelectedLineStyleChanged()
    End Sub

    Private Shadows Sub ColorItems_ClickNoBG(sender As Object, e As EventArgs)
        ' Transparent has alpha 0, so the image becomes an outline and the next picked color is
        ' taken unchanged.
        Me.SelectedBackgroundColor = Color.Transparent
    End Sub

    Private _allowNoColor As Boolean
    Private _noColorText As String

    Private _colorIndicatorPadding As Integer

    ''' <summary>
    ''' Both default to off, so the drop-down holds no color items until one of them is set.
    ''' </summary>
    Private _showTransparencyOptions As Boolean = False
    Private _showColorOptions As Boolean = False

    Public Delegate Sub SelectedBackgroundColorChangedEventHandler(sender As Object, e As EventArgs)

    Public Delegate Sub SelectedFillStyleChangedEventHandler(sender As Object, e As EventArgs)

End Class
