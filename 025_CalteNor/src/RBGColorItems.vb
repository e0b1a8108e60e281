' Builds a swatch color picker as a list of DotNetBar items and records the color last clicked.
' The constructor assembles eight ItemContainer rows, a grayscale row, a saturated row and then
' six tinted rows, each holding ten 20x20 ColorItem swatches. The three builder functions hook
' every swatch's Click to ColorItemClicked. That handler copies the clicked swatch's Color into
' SelectedColor, whose setter raises SelectedColorChanged only when the value differs. The rows
' are only exposed through MenuItems; nothing here places them in a menu.
Imports DevComponents.DotNetBar

Public Class RBGColorItems
    ''' <summary>
    ''' The event carries only the sender, which is this instance, so handlers must read
    ''' SelectedColor to get the new value.
    ''' </summary>
    Public Event SelectedColorChanged(ByVal sender As Object)

    ''' <summary>
    ''' Holds the default Color value, Color.Empty, until a swatch is clicked or the property is
    ''' assigned.
    ''' </summary>
    Private _selectedColor As Color

    Public Property SelectedColor() As Color
        Get
            Return Me._selectedColor
        End Get

        Set(ByVal value As Color)
            ' System.Drawing.Color equality compares name and state as well as ARGB, so a named
            ' color such as Color.Black counts as different from the swatch built by FromArgb(0,
            ' 0, 0). Clicking the same swatch twice raises the event once: the first click moves
            ' the value away from Color.Empty, and the second finds it equal.
            If Me._selectedColor <> value Then
                Me._selectedColor = value
                ' The field is assigned before the event is raised, so handlers that read
                ' SelectedColor see the new color.
                RaiseEvent SelectedColorChanged(Me)
            End If
        End Set
    End Property

    Private _menuItems As List(Of BaseItem)

    ''' <summary>
    ''' Returns the same list instance held in the field, so a caller that adds or removes items
    ''' changes the rows this object exposes.
    ''' </summary>
    Public ReadOnly Property MenuItems() As List(Of BaseItem)
        Get
            If Me._menuItems Is Nothing Then Me._menuItems = New List(Of BaseItem)

            Return Me._menuItems
        End Get
    End Property

    Sub New()
        Me._menuItems = New List(Of BaseItem)()

        ' Rows are added in display order: grayscale first, the saturated row second, then the six
        ' rows from CreateColorPanel. All three builders get the same delegate, so every swatch
        ' leads to ColorItemClicked.
        Me._menuItems.Add(CreateColorItem(AddressOf Me.ColorItemClicked))
        Me._menuItems.Add(CreateMenuItem(AddressOf Me.ColorItemClicked))
        Me._menuItems.AddRange(CreateColorPanel(AddressOf Me.ColorItemClicked))
    End Sub

    ''' <summary>
    ''' Creates six rows that share one layout and returns them top to bottom as an array, so the
    ''' constructor can append them with AddRange in that order.
    ''' </summary>
    Private Function CreateColorPanel(ByVal e As EventHandler) As BaseItem()
        ' Ten 20-pixel swatches plus nine 2-pixel gaps take 218 pixels, which is under the
        ' 230-pixel FixedSize width given to each row below.
        Dim topMenuItemSize As Size = New Size(20, 20)
        ' All six containers use identical spacing, size and alignment, so their swatches line up
        ' as a grid. Changing one row's settings alone would push its columns out of line with the
        ' others.
        Dim basicColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}
        Dim brightColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}
        Dim pastelColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}
        Dim standardColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}
        Dim deepColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}
        Dim darkColorsPanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 22), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}

        ' Every row lists its ten swatches in the same column order, and a column's values fall
        ' from one row to the next. For example, the second column runs (240,204,204),
        ' (232,154,153), (222,102,100), (204,0,0), (150,0,0), (99,0,0).
        basicColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(230, 184, 174), .DesiredSize = topMenuItemSize},
                                           New ColorItem() With {.Color = Drawing.Color.FromArgb(240, 204, 204), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(250, 230, 205), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(252, 243, 204), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(217, 232, 209), .DesiredSize = topMenuItemSize},
                                           New ColorItem() With {.Color = Drawing.Color.FromArgb(206, 221, 230), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(203, 221, 245), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(203, 228, 242), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(215, 209, 230), .DesiredSize = topMenuItemSize},
                                           New ColorItem() With {.Color = Drawing.Color.FromArgb(232, 209, 217), .DesiredSize = topMenuItemSize}})

        brightColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(219, 126, 105), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(232, 154, 153), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(247, 202, 156), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(252, 228, 154), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(182, 217, 169), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(163, 195, 199), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(165, 196, 242), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(158, 197, 230), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(179, 167, 212), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(212, 167, 189), .DesiredSize = topMenuItemSize}})

        pastelColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(201, 65, 38), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(222, 102, 100), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(245, 179, 108), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(252, 217, 101), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(147, 196, 126), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(118, 165, 173), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(108, 161, 235), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(110, 170, 219), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(140, 124, 191), .DesiredSize = topMenuItemSize},
                                            New ColorItem() With {.Color = Drawing.Color.FromArgb(191, 124, 159), .DesiredSize = topMenuItemSize}})

        standardColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(163, 27, 0), .DesiredSize = topMenuItemSize},
                                              New ColorItem() With {.Color = Drawing.Color.FromArgb(204, 0, 0), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(230, 145, 55), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(240, 192, 50), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(106, 168, 79), .DesiredSize = topMenuItemSize},
                                              New ColorItem() With {.Color = Drawing.Color.FromArgb(70, 132, 143), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(60, 124, 214), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(61, 133, 196), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(104, 81, 166), .DesiredSize = topMenuItemSize},
                                              New ColorItem() With {.Color = Drawing.Color.FromArgb(166, 78, 120), .DesiredSize = topMenuItemSize}})

        deepColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(130, 33, 13), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(150, 0, 0), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(179, 95, 5), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(189, 142, 0), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(55, 117, 28), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(19, 81, 92), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(16, 87, 201), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(12, 84, 148), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(52, 30, 115), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(115, 28, 71), .DesiredSize = topMenuItemSize}})

        darkColorsPanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(89, 15, 0), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(99, 0, 0), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(117, 62, 4), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(125, 96, 0), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(37, 77, 19), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(11, 52, 59), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(28, 71, 133), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(7, 56, 97), .DesiredSize = topMenuItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(30, 18, 74), .DesiredSize = topMenuItemSize},
                                          New ColorItem() With {.Color = Drawing.Color.FromArgb(74, 17, 47), .DesiredSize = topMenuItemSize}})

        ' Wires all six rows in a single pass. TryCast skips any sub-item that is not a ColorItem,
        ' so such an item would get no Click handler. Every item added above is a ColorItem, so
        ' each swatch receives the handler.
        For Each colorsPanel As ItemContainer In New ItemContainer() {basicColorsPanel, brightColorsPanel, pastelColorsPanel, standardColorsPanel, deepColorsPanel, darkColorsPanel}
            For Each subItem As Object In colorsPanel.SubItems
                Dim colorSubItem As ColorItem = TryCast(subItem, ColorItem)

                If colorSubItem IsNot Nothing Then AddHandler colorSubItem.Click, e
            Next
        Next

        ' The order of this array fixes the order of the rows within MenuItems.
        Return New BaseItem() {basicColorsPanel, brightColorsPanel, pastelColorsPanel, standardColorsPanel, deepColorsPanel, darkColorsPanel}
    End Function

    ''' <summary>
    ''' Builds the single row of strongly saturated swatches that sits between the grayscale row and
    ''' the six tinted rows. It wires each swatch to the handler it is given.
    ''' </summary>
    Private Function CreateMenuItem(ByVal e As EventHandler) As BaseItem
        Dim subItemSize As Size = New Size(20, 20)
        ' This row is 32 pixels tall, taller than the 22 used by the tinted rows. Centering
        ' 20-pixel swatches vertically leaves about 6 pixels above and below them, which sets this
        ' row apart from the grid beneath it.
        Dim palletePanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 32), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}

        palletePanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(150, 0, 0), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(252, 0, 0), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(252, 151, 0), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(255, 255, 0), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(0, 255, 0), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(0, 255, 255), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(73, 136, 230), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(0, 4, 252), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(150, 3, 255), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(255, 0, 255), .DesiredSize = subItemSize}})

        ' Each builder hooks up its own swatches, so the constructor needs no separate wiring
        ' pass.
        For Each subItem As Object In palletePanel.SubItems
            Dim colorSubItem As ColorItem = TryCast(subItem, ColorItem)

            If colorSubItem IsNot Nothing Then AddHandler colorSubItem.Click, e
        Next

        Return palletePanel
    End Function

    ''' <summary>
    ''' Builds the grayscale row, running from (0,0,0) to (255,255,255) in ten steps, which becomes
    ''' the first entry of MenuItems.
    ''' </summary>
    Private Function CreateColorItem(ByVal e As EventHandler) As BaseItem
        Dim subItemSize As Size = New Size(20, 20)
        ' With a height of 27 and Bottom alignment, the 20-pixel swatches sit at the lower edge of
        ' the row, leaving about 7 pixels above them at the top of the list.
        Dim palletePanel As ItemContainer = New ItemContainer() With
        {.ItemSpacing = 2, .FixedSize = New Size(230, 27), .VerticalItemAlignment = eVerticalItemsAlignment.Bottom, .HorizontalItemAlignment = eHorizontalItemsAlignment.Center}

        palletePanel.SubItems.AddRange(New BaseItem() {New ColorItem() With {.Color = Drawing.Color.FromArgb(0, 0, 0), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(66, 66, 66), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(102, 102, 102), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(153, 153, 153), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(181, 181, 181), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(204, 204, 204), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(217, 217, 217), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(237, 237, 237), .DesiredSize = subItemSize}, New ColorItem() With {.Color = Drawing.Color.FromArgb(242, 242, 242), .DesiredSize = subItemSize},
                                       New ColorItem() With {.Color = Drawing.Color.FromArgb(255, 255, 255), .DesiredSize = subItemSize}})

        For Each subItem As Object In palletePanel.SubItems
            Dim colorSubItem As ColorItem = TryCast(subItem, ColorItem)

            If colorSubItem IsNot Nothing Then AddHandler colorSubItem.Click, e
        Next

        Return palletePanel
    End Function

    ''' <summary>
    ''' Receives the Click of every swatch built here. A sender that is not a ColorItem is ignored,
    ''' and SelectedColor is left unchanged.
    ''' </summary>
    Public Sub ColorItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim colorItem As ColorItem = TryCast(sender, ColorItem)

        If colorItem IsNot Nothing Then
            ' Assigning through the property rather than the field keeps the change check and the
            ' event. For example, clicking the (204,0,0) swatch raises SelectedColorChanged unless
            ' that color is already selected.
            Me.SelectedColor = colorItem.Color
        End If
    End Sub
End Class
