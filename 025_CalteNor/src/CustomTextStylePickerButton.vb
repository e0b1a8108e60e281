' Builds a drop-down button that edits one text style object: font family and size, text color,
' and bold, italic and underline. SetupControl fills the drop-down with sub-items and hooks their
' events to handlers that write each change back into SelectedTextStyle. The style's
' PropertyChanged then runs UpdateControl, which copies the style back into the sub-items, redraws
' the button image and raises SelectedTextStyleChanged. The image is a color bar sized from the
' button, so the shadowed size setters redraw it. UpdateControl skips sub-items that are still
' Nothing, so it can run before SetupControl.
Imports System.ComponentModel

<LicenseProvider(GetType(CustomLicenseProvider))> Public Class CustomTextStylePickerButton
    Inherits DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Raised when a different style object is assigned and whenever a property of the current
    ''' style reports a change.
    ''' </summary>
    Public Event SelectedTextStyleChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private customColorPickerButtonItem As CustomColorPickerButtonItem
    Private underLineButtonItem As DevComponents.DotNetBar.ButtonItem
    Private boldButtonItem As DevComponents.DotNetBar.ButtonItem
    Private italicButtonItem As DevComponents.DotNetBar.ButtonItem

    Private fontSelectionItem As FontSelectionItem

    ''' <summary>
    ''' The setter attaches a PropertyChanged handler to whatever object is stored here, so it must
    ''' only be assigned through SelectedTextStyle.
    ''' </summary>
    Private _selectedTextStyle As UUBase.Common.ObjectStyles.TextStyle

    Public Const PI_SELECTED_TEXT_STYLE As String = "SelectedTextStyle"

    ''' <summary>
    ''' Pixels taken off each side of the button when the color bar is sized in
    ''' SelectedTextStyleImage; defaults to 0.
    ''' </summary>
    Public Property ColorIndicatorPadding As Integer

    ''' <summary>
    ''' The color bar is never wider than 1.8 times its height, so a height of 20 caps the width at
    ''' 36.
    ''' </summary>
    Private Const COLOR_INDICATOR_WIDTH_FACTOR As Double = 1.8

    Shared Sub New()
        ' Runs once for the type before first use; LicenseManager.Validate throws a
        ' LicenseException if no valid license is granted.
        LicenseManager.Validate(GetType(CustomTextStylePickerButton))
    End Sub

    Public Property SelectedTextStyle As UUBase.Common.ObjectStyles.TextStyle
        Get
            ' Creates the default style through the setter so the handler gets attached, which
            ' means the first read can also run UpdateControl and raise SelectedTextStyleChanged.
            ' This does not loop, because the field is already set when UpdateControl reads the
            ' property.
            If _selectedTextStyle Is Nothing Then Me.SelectedTextStyle = New UUBase.Common.ObjectStyles.TextStyle
            Return _selectedTextStyle
        End Get
        Set(value As UUBase.Common.ObjectStyles.TextStyle)
            ' Assigning the same instance again would subscribe a second handler and raise a
            ' redundant event.
            If value Is _selectedTextStyle Then Exit Property

            ' Detaches from the old style so edits to it no longer update this button and its
            ' event list no longer holds a reference to the button.
            If Not _selectedTextStyle Is Nothing Then RemoveHandler _selectedTextStyle.PropertyChanged, AddressOf SelectedTextStylePropertyChanged

            _selectedTextStyle = value

            ' After Nothing is assigned no handler is attached, and the next read of the getter
            ' replaces it with a new default style.
            If Not _selectedTextStyle Is Nothing Then AddHandler _selectedTextStyle.PropertyChanged, AddressOf SelectedTextStylePropertyChanged

            UpdateControl()

            RaiseEvent SelectedTextStyleChanged(Me, New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Every style change resyncs all sub-items, including edits made by this button's own
    ''' handlers, which then see their own values written back.
    ''' </summary>
    Private Sub SelectedTextStylePropertyChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControl()

        RaiseEvent SelectedTextStyleChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Passed as a callback to the CustomColorPickerButtonItem constructor. The image is redrawn
    ''' before the new color is stored, so the later redraw from the style's PropertyChanged is what
    ''' shows the new color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As MoreColorsItem.ColorChangedEventargs)
        Image = SelectedTextStyleImage()
        SelectedTextStyle.TextColor = e.SelectedColor
    End Sub

    ' Because we maintain a custom image, we need to override the Size, Width, Height and (as a result) the Image properties
    ' with code to update the actual image.
    Public Shadows Property Size() As Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As Size)
            MyBase.Size = value
            Image = SelectedTextStyleImage()
        End Set
    End Property

    Public Shadows Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            MyBase.Width = value
            Image = SelectedTextStyleImage()
        End Set
    End Property

    Public Shadows Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            Image = SelectedTextStyleImage()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer; the getter always returns empty and the setter discards its value,
    ''' so the button shows only the image.
    ''' </summary>
    <EditorBrowsableAttribute(EditorBrowsableState.Never), BrowsableAttribute(False)> Public Shadows Property Text() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Calling this again clears and rebuilds every sub-item, so the fields then point at new
    ''' items. Reading SelectedTextStyle here creates a default style if none was assigned yet.
    ''' </summary>
    Public Sub SetupControl()
        Image = SelectedTextStyleImage()

        SubItems.Clear()

        ' Combo box fontnames and fontsize
        fontSelectionItem = New FontSelectionItem
        AddHandler fontSelectionItem.SelectedFontSizeChanged, AddressOf SelectedFontSizeChanged
        AddHandler fontSelectionItem.SelectedFontFamilyChanged, AddressOf SelectedFontFamilyChanged

        SubItems.Add(fontSelectionItem)

        '[Begin] TextStyles picker button:
        Dim letterColorGroup As DevComponents.DotNetBar.ItemContainer = New DevComponents.DotNetBar.ItemContainer
        letterColorGroup.ItemSpacing = 5

        ' An empty container with a fixed width of 3 pixels, which serves as a left margin inside
        ' the group.
        letterColorGroup.SubItems.Add(New DevComponents.DotNetBar.ItemContainer With {
                                                                      .FixedSize = New Size(3, 0)})

        ' AutoCollapseOnClick is False so the drop-down stays open while several styles are
        ' toggled.
        boldButtonItem = New DevComponents.DotNetBar.ButtonItem With {.Image = My.Resources.character_bold_small_16x16,
                                                                      .AutoCollapseOnClick = False,
                                                                      .ColorTable = DevComponents.DotNetBar.eButtonColor.Orange,
                                                                      .BeginGroup = True}
        AddHandler boldButtonItem.Click, AddressOf BoldItemClick

        italicButtonItem = New DevComponents.DotNetBar.ButtonItem With {.Image = My.Resources.character_italic_small_16x16,
                                                                        .AutoCollapseOnClick = False,
                                                                        .ColorTable = DevComponents.DotNetBar.eButtonColor.Orange}
        AddHandler italicButtonItem.Click, AddressOf ItalicItemClick

        underLineButtonItem = New DevComponents.DotNetBar.ButtonItem With {.Image = My.Resources.character_underline_small_16x16,
                                                                           .AutoCollapseOnClick = False,
                                                                           .ColorTable = DevComponents.DotNetBar.eButtonColor.Orange}
        AddHandler underLineButtonItem.Click, AddressOf UnderLineItemClick

        ' The color item gets two links to this class: the ColorChanged callback and the
        ' SelectedColorChanged handler below. Both write TextColor into the style.
        customColorPickerButtonItem = New CustomColorPickerButtonItem(AddressOf ColorChanged) With {.ColorTable = DevComponents.DotNetBar.eButtonColor.Orange,
                                                                                                   .AutoCollapseOnClick = False,
                                                                                                   .SelectedColor = SelectedTextStyle.TextColor}
        AddHandler customColorPickerButtonItem.SelectedColorChanged, AddressOf ColorSelectedColorChanged

        letterColorGroup.SubItems.Add(customColorPickerButtonItem)

        letterColorGroup.SubItems.Add(boldButtonItem)
        letterColorGroup.SubItems.Add(italicButtonItem)
        letterColorGroup.SubItems.Add(underLineButtonItem)

        SubItems.Add(letterColorGroup)

    End Sub

    Public Sub UpdateControl()
        Image = SelectedTextStyleImage()

        ' These three are created together in SetupControl, so they are all set or all Nothing.
        If Not boldButtonItem Is Nothing AndAlso
            Not italicButtonItem Is Nothing AndAlso
            Not underLineButtonItem Is Nothing Then
            boldButtonItem.Checked = SelectedTextStyle.FontStyle.HasFlag(FontStyle.Bold)
            italicButtonItem.Checked = SelectedTextStyle.FontStyle.HasFlag(FontStyle.Italic)
            underLineButtonItem.Checked = SelectedTextStyle.FontStyle.HasFlag(FontStyle.Underline)
            ' Counts how many of the three styles the font family supports. The buttons are
            ' enabled one by one only when at least two are supported; with zero or one, all three
            ' are disabled. For example, a family that supports only Bold gives a count of 1, so
            ' even the Bold button is disabled.
            Dim flagCount As Integer = 0
            If SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Bold) Then
                flagCount += 1
            End If
            If SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Italic) Then
                flagCount += 1
            End If
            If SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Underline) Then
                flagCount += 1
            End If
            If flagCount > 1 Then
                boldButtonItem.Enabled = SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Bold)
                italicButtonItem.Enabled = SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Italic)
                underLineButtonItem.Enabled = SelectedTextStyle.FontFamily.IsStyleAvailable(FontStyle.Underline)
            Else
                boldButtonItem.Enabled = False
                italicButtonItem.Enabled = False
                underLineButtonItem.Enabled = False
            End If
        End If

        If Not (fontSelectionItem Is Nothing) Then
            fontSelectionItem.SelectedFontSize = SelectedTextStyle.FontSize
            fontSelectionItem.SelectedFontFamily = SelectedTextStyle.FontFamily
        End If

        If Not customColorPickerButtonItem Is Nothing Then
            customColorPickerButtonItem.SelectedColor = SelectedTextStyle.TextColor
        End If
    End Sub

    Public Function SelectedTextStyleImage() As Image
        ' A negative size yields Nothing, which clears the button image.
        If Height < 0 OrElse Width < 0 Then
            Return Nothing
        End If
        ' Fits the bar inside the button. With a size of 80x24 and a padding of 2, the width is
        ' 80-12-(4+2)=62 and the height is 24-4=20. The cap below then cuts the width to 36.
        Dim actualImageWidth As Integer = Size.Width - 12 - (2 * _ColorIndicatorPadding + 2)
        Dim actualImageHeight As Integer = Size.Height - 2 * _ColorIndicatorPadding
        If actualImageHeight < 0 OrElse actualImageWidth < 0 Then
            Return Nothing
        End If
        If actualImageWidth > actualImageHeight * COLOR_INDICATOR_WIDTH_FACTOR Then
            actualImageWidth = CInt(actualImageHeight * COLOR_INDICATOR_WIDTH_FACTOR)
        End If
        Dim resultImage As Bitmap = My.Resources.font_selected_color_16x16
        ' Fills from x=0 with its top edge 4 pixels above the computed height, so with the numbers
        ' above the bar starts at y=16. Anything outside the bitmap is clipped.
        Using imageGraphics As Graphics = Graphics.FromImage(resultImage), textBrush As New SolidBrush(SelectedTextStyle.TextColor)
            imageGraphics.FillRectangle(textBrush, 0, actualImageHeight - 4, actualImageWidth, actualImageHeight)
        End Using

        Return resultImage
    End Function

    Private Sub SelectedFontSizeChanged(ByVal sender As Object)
        ' Only writes to the style; the style's change notification then brings the rest of the
        ' control up to date.
        SelectedTextStyle.FontSize = fontSelectionItem.SelectedFontSize
    End Sub

    Private Sub SelectedFontFamilyChanged(ByVal sender As Object)
        SelectedTextStyle.FontFamily = fontSelectionItem.SelectedFontFamily
    End Sub

    Private Sub BoldItemClick(sender As Object, e As EventArgs)
        ' The checked state of all three buttons, not the current style, is the source for the new
        ' value. If Italic is checked and Bold turns on, the style becomes Bold Or Italic; all
        ' unchecked gives Regular.
        boldButtonItem.Checked = Not boldButtonItem.Checked
        Dim newFontStyle As FontStyle = If(boldButtonItem.Checked, FontStyle.Bold, FontStyle.Regular)
        If italicButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Italic
        If underLineButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Underline
        SelectedTextStyle.FontStyle = newFontStyle
    End Sub

    Private Sub ItalicItemClick(sender As Object, e As EventArgs)
        ' Same rebuild as BoldItemClick, after toggling only the Italic button.
        italicButtonItem.Checked = Not italicButtonItem.Checked
        Dim newFontStyle As FontStyle = If(boldButtonItem.Checked, FontStyle.Bold, FontStyle.Regular)
        If italicButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Italic
        If underLineButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Underline
        SelectedTextStyle.FontStyle = newFontStyle
    End Sub

    Private Sub UnderLineItemClick(sender As Object, e As EventArgs)
        ' Same rebuild as BoldItemClick, after toggling only the Underline button.
        underLineButtonItem.Checked = Not underLineButtonItem.Checked
        Dim newFontStyle As FontStyle = If(boldButtonItem.Checked, FontStyle.Bold, FontStyle.Regular)
        If italicButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Italic
        If underLineButtonItem.Checked Then newFontStyle = newFontStyle Or FontStyle.Underline
        SelectedTextStyle.FontStyle = newFontStyle
    End Sub

    Private Sub ColorSelectedColorChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        ' Fires when the color item's selection changes and copies the chosen color into the
        ' style, which notifies the control in turn.
        SelectedTextStyle.TextColor = customColorPickerButtonItem.SelectedColor
    End Sub

End Class
