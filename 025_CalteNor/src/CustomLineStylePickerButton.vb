' A button whose face shows a sample line in the selected color, thickness and dash style, and
' whose popup menu of color, no-color, opacity, dash and width items changes that selection. The
' whole selection lives in one LineStyle2 object that is created on first read. The color, dash
' and thickness setters write into that object, raise their own event and the general line style
' event, then redraw the sample. The popup is rebuilt from the current values on mouse down or on
' a Space press. OnClick then shows the popup below the button.
Imports DevComponents.DotNetBar

Imports UUBase.Common.ObjectStyles
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


<LicenseProvider(GetType(LicenseProviderExt))> Public Class CustomLineStylePickerButton
    Inherits ButtonX
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Runs once before the type is first used; LicenseManager.Validate throws a LicenseException
    ''' if the license provider refuses the type, so no instance can be created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(CustomLineStylePickerButton))
    End Sub

#Region " Events "
    Public Event SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SelectedDashStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SelectedLineThicknessChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' SelectedLineStyleChanged is raised together with each of the three specific events, so a
    ''' listener that only needs to know that something changed can handle this one alone.
    ''' </summary>
    Public Event SelectedLineStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    ''' <summary>
    ''' Raises the specific event before the general one, then redraws the preview; PropertyChanged
    ''' is raised only by OnSelectedLineStyleChanged.
    ''' </summary>
    Public Sub OnSelectedColorChanged()
        RaiseEvent SelectedColorChanged(Me, New System.EventArgs)
        RaiseEvent SelectedLineStyleChanged(Me, New System.EventArgs)
        UpdateSelectionImage()
    End Sub

    Public Sub OnSelectedThicknessChanged()
        RaiseEvent SelectedLineThicknessChanged(Me, New System.EventArgs)
        RaiseEvent SelectedLineStyleChanged(Me, New System.EventArgs)
        UpdateSelectionImage()
    End Sub

    Public Sub OnSelectedDashChanged()
        RaiseEvent SelectedDashStyleChanged(Me, New System.EventArgs)
        RaiseEvent SelectedLineStyleChanged(Me, New System.EventArgs)
        UpdateSelectionImage()
    End Sub

    ''' <summary>
    ''' Used when the whole LineStyle2 is replaced or edited from outside; besides redrawing, it
    ''' raises PropertyChanged with PI_LINESTYLE for binding clients.
    ''' </summary>
    Public Sub OnSelectedLineStyleChanged()
        RaiseEvent SelectedLineStyleChanged(Me, New System.EventArgs)
        UpdateSelectionImage()
        NotifyPropertyChanged(PI_LINESTYLE)
    End Sub

#End Region

#Region " Private variales "

    Private m_ShowLineStyleOptions As Boolean
    Private m_ShowColorOptions As Boolean
    Private m_ShowTransparencyOptions As Boolean
    Private m_ShowLineWidthOptions As Boolean
    Private m_AllowNoColor As Boolean
    Private m_NoColorText As String
    Private m_ColorPaddingSize As Integer
    ''' <summary>
    ''' Created lazily by the SelectedLineStyle getter; this control stays subscribed to its
    ''' PropertyChanged for as long as it is the current style.
    ''' </summary>
    Private mSelectedLineStyle As LineStyle2
    ''' <summary>
    ''' Set when a Space press builds the menu, and cleared on the matching key up, so one press and
    ''' release gives exactly one click.
    ''' </summary>
    Private mMouseKeyDown As Boolean

    ''' <summary>
    ''' Root popup item, replaced by CreateButton on each build; until the first build it is Nothing
    ''' and OnClick shows nothing.
    ''' </summary>
    Private mButtonContainer As ButtonItem
#End Region


#Region " Properties changed support for ILicense "



    Public Const PI_LINESTYLE As String = "SelectedLineStyle"

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal Name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Name))
    End Sub


    ''' <summary>
    ''' Handles edits made directly on the LineStyle2 object, for example by code that holds a
    ''' reference to it, so the preview and listeners stay in step.
    ''' </summary>
    Private Sub mlinestyle_changed(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnSelectedLineStyleChanged()
        RefreshButtonTrigger()

    End Sub

    Private Sub NoColorTransparentColor(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Transparent has alpha 0, which the palette handlers in CreateButton test for, so a later
        ' palette pick replaces the color whole instead of keeping alpha 0.
        SelectedColor = System.Drawing.Color.Transparent
    End Sub


#End Region


    Protected Overrides Function CreateButtonItem() As ButtonItem
        Return New NoPopupItem()
    End Function
#Region " Properties "

    ''' <summary>
    ''' Like the other option flags, this only affects the menu built at the next mouse down or
    ''' Space press; the setter redraws only when the value actually changes.
    ''' </summary>
    Public Property AllowNoColor() As Boolean
        Get
            Return m_AllowNoColor
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_AllowNoColor Then
                m_AllowNoColor = Value
                UpdateSelectionImage()
            End If
        End Set
    End Property

    Public Property NoColorText() As String
        Get
            Return m_NoColorText
        End Get
        Set(ByVal Value As String)
            If Not String.Equals(m_NoColorText, Value) Then
                m_NoColorText = Value
                UpdateSelectionImage()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No redraw here, so a new padding shows only at the next UpdateSelectionImage call.
    ''' </summary>
    Public Property ColorIndicatorPadding() As Integer
        Get
            Return m_ColorPaddingSize
        End Get
        Set(ByVal Value As Integer)
            m_ColorPaddingSize = Value
        End Set
    End Property

    Public Property SelectedLineStyle() As LineStyle2
        Get


            ' Default selection is a blue, 2-unit dotted line, subscribed to at once so edits made
            ' on it are seen.
            If mSelectedLineStyle Is Nothing Then
                mSelectedLineStyle = New LineStyle2() With {.Color = System.Drawing.Color.Blue, .Thickness = 2, .DashStyle = Drawing.Drawing2D.DashStyle.Dot}
                AddHandler mSelectedLineStyle.PropertyChanged, AddressOf mlinestyle_changed
            End If

            Return mSelectedLineStyle
        End Get
        Set(ByVal value As LineStyle2)
            ' Nothing is ignored and the current style is kept, so the getter never has to rebuild
            ' a default after a set.
            If (value Is Nothing) Then
                Return
            End If

            ' Unhook the old object first, or its later changes would still fire this control's
            ' events.
            If mSelectedLineStyle IsNot Nothing Then RemoveHandler mSelectedLineStyle.PropertyChanged, AddressOf mlinestyle_changed
            mSelectedLineStyle = value
            AddHandler mSelectedLineStyle.PropertyChanged, AddressOf mlinestyle_changed
            OnSelectedLineStyleChanged()
        End Set
    End Property

    Public Property SelectedColor() As System.Drawing.Color
        Get
            Return SelectedLineStyle.Color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Color equality compares ARGB values and the name, so Color.Blue and FromArgb(255, 0,
            ' 0, 255) count as different and still pass through.
            If Value = SelectedLineStyle.Color Then
                Return
            Else
                SelectedLineStyle.Color = Value
                OnSelectedColorChanged()
            End If
        End Set
    End Property

    Public Property SelectedDashStyle() As DashStyle
        Get
            Return SelectedLineStyle.DashStyle
        End Get
        Set(ByVal value As DashStyle)
            If (value = SelectedLineStyle.DashStyle) Then
                Return
            Else
                SelectedLineStyle.DashStyle = value
                OnSelectedDashChanged()
            End If
        End Set
    End Property

    Public Property SelectedLineThickness() As Single
        Get
            Return SelectedLineStyle.Thickness
        End Get
        Set(ByVal Value As Single)
            ' Values within 0.0001 are treated as unchanged; for example 2 and 2.00005 raise no
            ' events.
            If (Math.Abs(SelectedLineStyle.Thickness - Value) < 0.0001) Then
                Return
            End If

            SelectedLineStyle.Thickness = Value
            OnSelectedThicknessChanged()
        End Set
    End Property

    Public Property ShowTransparencyOptions() As Boolean
        Get
            Return m_ShowTransparencyOptions
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_ShowTransparencyOptions Then
                m_ShowTransparencyOptions = Value
                UpdateSelectionImage()
            End If
        End Set
    End Property

    Public Property ShowColorOptions() As Boolean
        Get
            Return m_ShowColorOptions
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_ShowColorOptions Then
                m_ShowColorOptions = Value
                UpdateSelectionImage()
            End If

        End Set
    End Property

    Public Property ShowLineStyleOptions() As Boolean
        Get
            Return m_ShowLineStyleOptions
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_ShowLineStyleOptions Then
                m_ShowLineStyleOptions = Value
                UpdateSelectionImage()
            End If
        End Set
    End Property

    Public Property ShowLineWidthOptions() As Boolean
        Get
            Return m_ShowLineWidthOptions
        End Get
        Set(ByVal Value As Boolean)
            If m_ShowLineWidthOptions <> Value Then
                m_ShowLineWidthOptions = Value
                UpdateSelectionImage()
            End If
        End Set
    End Property

#End Region


#Region " Methods "

    ''' <summary>
    ''' Shadows the base member by name, so the preview is redrawn only when the size is set through
    ''' this class's type; setting it through a Control reference skips the redraw.
    ''' </summary>
    Public Overloads Property Size() As Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As Size)
            MyBase.Size = value
            UpdateSelectionImage()
        End Set
    End Property

    Public Overloads Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            MyBase.Width = value
            UpdateSelectionImage()
        End Set
    End Property

    Public Overloads Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            UpdateSelectionImage()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer and always empty, with writes discarded, so the button face shows
    ''' only the preview image.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)> _
    Public Shadows Property [Text]() As String
        Get

            Return String.Empty
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Empty hook called after the LineStyle2 object reports a change; derived classes can override
    ''' it to react.
    ''' </summary>
    Protected Overridable Sub RefreshButtonTrigger()

    End Sub

    Public Sub UpdateSelectionImage()
        ReplaceImage(Me, SelectedColorImage())
    End Sub

    ''' <summary>
    ''' Space is handled here and never passed to the base; the menu is built only if not already
    ''' expanded, and the actual opening waits for key up.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Space Then
            MyBase.OnKeyDown(e)
            Return
        End If

        If Not Me.Expanded Then
            CreateButton()
            mMouseKeyDown = True
        End If

    End Sub

    Public Overrides Sub PerformClick()
        MyBase.PerformClick()
        ' OnClick is called directly after the base so the popup opens on programmatic and
        ' Space-key clicks too.
        OnClick(EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        If (e.KeyCode <> Keys.Space) Then
            MyBase.OnKeyUp(e)
            Return
        End If

        ' Without a Space press handled in OnKeyDown, a lone key up does nothing.
        If (mMouseKeyDown) Then
            PerformClick()
            mMouseKeyDown = False
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' The menu is built before the base handles the press, so a fresh container with current
        ' values exists when the click follows.
        CreateButton()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)

        Dim dropDownLocation As Point
        Dim owner As Control
        owner = Me

        ' The dropped down item's upper left corner should be directly below our lower left corner.
        dropDownLocation = Me.Parent.PointToScreen(New Point(owner.Left, owner.Bottom))
        If Not mButtonContainer Is Nothing Then

            ' The popup is registered with the shared manager before it is shown.
            DockMainManager.SharedInstance.RegisterPopup(mButtonContainer)
            mButtonContainer.PopupMenu(dropDownLocation)
        End If
    End Sub

    ''' <summary>
    ''' Makes a submenu item show its image left of the text, open to the right and expand on hover.
    ''' </summary>
    Private Sub SetupButtonContainer(ByRef abi As ButtonItem)

        With abi
            .ImagePosition = eImagePosition.Left
            .ButtonStyle = eButtonStyle.ImageAndText
            .PopupSide = ePopupSide.Right
            .AutoExpand = True
            .AutoExpandMenuItem = True
        End With

    End Sub

    ''' <summary>
    ''' Builds a new popup each time in a fixed order: palette, no-color item, more colors, opacity
    ''' starting a new group, dash, width. Each item is seeded from the current selection, and its
    ''' handler writes back through this control's setters so events and redraw follow.
    ''' </summary>
    Private Sub CreateButton()
        Dim om_ColorItems As RBGColorItems
        Dim om_More As MoreColorsItem
        Dim lw As LineWidthItem
        Dim op As OpacityItem
        Dim da As DashStyleItem
        Dim ni As NoColorItem

        mButtonContainer = New ButtonItem
        mButtonContainer.Style = eDotNetBarStyle.Office2007
        If ShowColorOptions Then
            om_ColorItems = New RBGColorItems() With {.SelectedColor = SelectedColor}
            AddHandler om_ColorItems.SelectedColorChanged, Sub()
                                                               ' Keeps the current alpha with the picked RGB unless
                                                               ' the color is fully transparent. Example: current
                                                               ' alpha 128, pick red gives (128, 255, 0, 0); from
                                                               ' Transparent, the palette color is taken as is.
                                                               SelectedColor = If(SelectedColor.A = 0, om_ColorItems.SelectedColor, System.Drawing.Color.FromArgb(SelectedColor.A, om_ColorItems.SelectedColor))
                                                           End Sub
            mButtonContainer.SubItems.AddRange(om_ColorItems.MenuItems.ToArray)
        End If

        If (AllowNoColor) Then
            ni = New NoColorItem() With {.Text = m_NoColorText}
            AddHandler ni.Click, AddressOf NoColorTransparentColor
            mButtonContainer.SubItems.Add(ni)
        End If

        If ShowColorOptions Then
            om_More = New MoreColorsItem()
            AddHandler om_More.SelectedColorChanged, Sub()
                                                         SelectedColor = If(SelectedColor.A = 0, om_More.SelectedColor, System.Drawing.Color.FromArgb(SelectedColor.A, om_More.SelectedColor))
                                                     End Sub
            SetupButtonContainer(om_More)
            mButtonContainer.SubItems.Add(om_More)
        End If

        If ShowTransparencyOptions Then
            op = New OpacityItem() With {.SelectedColor = SelectedColor, .SelectedAlpha = SelectedColor.A, .BeginGroup = True}
            AddHandler op.SelectedOpacityChanged, Sub()
                                                      ' The opacity item returns a complete color, so it
                                                      ' replaces the selection outright, RGB included.
                                                      SelectedColor = op.SelectedColor
                                                  End Sub
            SetupButtonContainer(op)
            mButtonContainer.SubItems.Add(op)
        End If

        If ShowLineStyleOptions Then
            da = New DashStyleItem() With {.SelectedDashStyle = SelectedDashStyle}
            AddHandler da.SelectedDashChanged, Sub()
                                                   SelectedDashStyle = da.SelectedDashStyle
                                               End Sub
            SetupButtonContainer(da)
            mButtonContainer.SubItems.Add(da)
        End If

        If ShowLineWidthOptions Then
            lw = New LineWidthItem() With {.SelectedLineWeight = SelectedLineThickness}
            AddHandler lw.SelectedWidthChanged, Sub()
                                                    ' The width item's value is converted to Single,
                                                    ' which the thickness setter then compares with
                                                    ' tolerance.
                                                    SelectedLineThickness = CSng(lw.SelectedLineWeight)
                                                End Sub
            SetupButtonContainer(lw)
            mButtonContainer.SubItems.Add(lw)
        End If

    End Sub

    ''' <summary>
    ''' Returns a new bitmap, or Nothing when the size leaves no room. Width reserves 12 pixels plus
    ''' 2 × padding + 2, and height loses 2 × padding. Example: a 100 × 30 button with padding 3
    ''' gives 100 − 12 − 8 = 80 by 24. The bitmap goes to the caller, which is expected to own it.
    ''' </summary>
    Protected Function SelectedColorImage() As System.Drawing.Image
        Dim colorPadding As Integer
        Dim imageWidth As Integer
        Dim imageHeight As Integer

        ' A negative size is rejected here, and a zero or too-small size is rejected by the next
        ' check, because a Bitmap cannot have a non-positive dimension.
        If Me.Height < 0 OrElse Me.Width < 0 Then
            Return Nothing
        End If

        colorPadding = m_ColorPaddingSize
        imageWidth = Size.Width - 12 - (2 * colorPadding + 2)
        imageHeight = Size.Height - (2 * colorPadding)
        If imageHeight <= 0 OrElse imageWidth <= 0 Then
            Return Nothing
        End If

        Dim bmp As New Bitmap(imageWidth, imageHeight)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Using linePen As New Pen(SelectedLineStyle.Color, SelectedLineStyle.Thickness) With {.DashStyle = SelectedLineStyle.DashStyle}
            ' The line runs across the full width at half the height, so a thick pen is clipped
            ' equally above and below.
            g.DrawLine(linePen, 0, CSng(imageHeight / 2), imageWidth, CSng(imageHeight / 2))
        End Using
        g.Dispose()

        Return bmp

    End Function

#End Region

End Class
