''' <summary>
''' A control that shows a message beside an optional warning, error or information icon in the
''' child TextLabel, and reports property changes through INotifyPropertyChanged. Each setter stores
''' its value in a backing field, pushes it to TextLabel, then raises PropertyChanged with one of
''' the PI_ names. The icon depends on both Image and ImageSizing, so changing either one re-selects
''' a bitmap from the project resources. Layout follows the control's size: OnResize bounds
''' TextLabel to the control, and UpdateAlignment places it left, centred or right along the top
''' edge. Link clicks on TextLabel and SuperTooltip1 are forwarded as LinkClicked and
''' ToolTipLinkClicked, with this control as sender.
''' </summary>
Public Class NotificationLabel
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Each value is the icon edge in pixels and matches the suffix of the resource that
    ''' UpdateImage picks; for example, Medium = 32 selects the 32x32 bitmap.
    ''' </summary>
    Enum ImageSize
        XSmall = 16
        Small = 24
        Medium = 32
        Large = 48
        XLarge = 64
    End Enum
    ''' <summary>
    ''' None is the zero value, so a new instance starts with no icon, and UpdateImage clears
    ''' TextLabel.Image for it.
    ''' </summary>
    Enum ImageType
        None
        Warning
        Errors
        Information
    End Enum

#Region " Property Name Constants "
    Public Const ID_HelpLink As String = "help"
    Public Const ID_InvalidLink As String = "invalid"
    Public Const ID_More As String = "more"

    ''' <summary>
    ''' These are the property names sent in PropertyChangedEventArgs, and listeners compare them
    ''' with property names, so renaming a property means updating its constant.
    ''' </summary>
    Public Const PI_IMAGE As String = "Image"
    Public Const PI_IMAGE_SIZE = "ImageSizing"
    Public Const PI_MESSAGE As String = "Message"
    Public Const PI_IMAGE_TEXT_SPACING As String = "ImageTextSpacing"
    Public Const PI_ALIGNMENT As String = "HorizontalAlignment"
    Public Const PI_VISIBLE As String = "Visible"
#End Region

    Private _Image As ImageType

    Public Property Image() As ImageType
        Get
            Return _Image
        End Get
        Set(ByVal value As ImageType)
            ' Returns early on an unchanged value, except for None while TextLabel still holds an
            ' image. Because _Image starts as None, setting None must still run UpdateImage so
            ' that any icon on TextLabel is cleared.
            If _Image = value AndAlso (value <> ImageType.None OrElse TextLabel.Image Is Nothing) Then Exit Property
            _Image = value

            UpdateImage(_Image)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_IMAGE))
        End Set
    End Property

    ''' <summary>
    ''' Small, the size of the designer's icon, so an Image set before any ImageSizing picks its icon.
    ''' </summary>
    Private _ImageSize As ImageSize = ImageSize.Small

    Public Property ImageSizing() As ImageSize
        Get
            Return _ImageSize
        End Get
        Set(ByVal Value As ImageSize)
            If _ImageSize = Value Then Exit Property

            _ImageSize = Value

            ' Reloads the icon for the current Image at the new size. UpdateMessage then re-sets
            ' the text so the label lays out again around the resized image.
            UpdateImageSize(_ImageSize)

            UpdateMessage()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_IMAGE_SIZE))

        End Set
    End Property

    Private _Message As String
    <System.ComponentModel.Localizable(True)> _
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)

            ' String.Equals accepts Nothing on either side. Setting Nothing over Nothing is a
            ' no-op, while setting "" over Nothing still counts as a change.
            If String.Equals(_Message, value) Then Exit Property
            _Message = value
            TextLabel.Text = _Message
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_MESSAGE))

        End Set
    End Property

    Private _ImageTextSpacing As Integer

    Public Property ImageTextSpacing() As Integer
        Get
            Return _ImageTextSpacing
        End Get
        Set(ByVal value As Integer)
            If _ImageTextSpacing = value Then Exit Property

            _ImageTextSpacing = value


            ' The spacing is applied on TextLabel itself, and UpdateMessage then re-sets the text
            ' so the new gap takes effect.
            TextLabel.ImageTextSpacing = value
            UpdateMessage()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_IMAGE_TEXT_SPACING))

        End Set
    End Property

    Private _Alignment As HorizontalAlignment

    Public Property HorizontalAlignment() As HorizontalAlignment
        Get
            Return _Alignment
        End Get
        Set(ByVal value As HorizontalAlignment)
            If _Alignment = value Then Exit Property

            _Alignment = value

            ' Repositions TextLabel right away, instead of waiting for the next resize.
            UpdateAlignment()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_ALIGNMENT))

        End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters there is no equality check, so PropertyChanged is raised on every
    ''' assignment, even when the value is the same.
    ''' </summary>
    Public Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value

            'raise event propertychanged 
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PI_VISIBLE))

        End Set
    End Property

#Region " Private Implementation "

    ''' <summary>
    ''' Clearing the text first ensures Text really changes, even when Message equals the current
    ''' text, so the label re-measures after an image or spacing change.
    ''' </summary>
    Private Sub UpdateMessage()
        TextLabel.Text = ""
        TextLabel.Text = Message
    End Sub


    Private Sub UpdateAlignment()
        ' With no Message, the label stays where it was. For example, with Width 200 and
        ' TextLabel.Width 150, Center gives x = 25 (integer division), Right gives x = 50 and Left
        ' gives 0; y is always 0.
        If Message Is Nothing Then Exit Sub

        If HorizontalAlignment = Windows.Forms.HorizontalAlignment.Center Then
            TextLabel.Location = New Point((Me.Width - TextLabel.Width) \ 2, 0)
            Return
        End If

        If HorizontalAlignment = Windows.Forms.HorizontalAlignment.Right Then
            TextLabel.Location = New Point(Me.Width - TextLabel.Width, 0)
            Return
        Else
            If HorizontalAlignment = Windows.Forms.HorizontalAlignment.Left Then
                TextLabel.Location = New Point(0, 0)
            End If
        End If

    End Sub


    Private Sub UpdateImage(ByVal NewImage As ImageType, ByVal NewSize As ImageSize)
        Select Case NewImage
            Case ImageType.Errors


                ' The icon size is read from the _ImageSize field, so callers must assign that
                ' field before calling, as ImageSizing does. Any other ImageType, None included,
                ' falls to Case Else and clears the image.
                Select Case _ImageSize

                    Case ImageSize.XSmall : TextLabel.Image = Global.Aegis.My.Resources.Resources.error_red_16x16
                    Case ImageSize.Small : TextLabel.Image = Global.Aegis.My.Resources.Resources.error_red_24x24
                    Case ImageSize.Medium : TextLabel.Image = Global.Aegis.My.Resources.Resources.error_red_32x32
                    Case ImageSize.Large : TextLabel.Image = Global.Aegis.My.Resources.Resources.error_red_48x48
                    Case ImageSize.XLarge : TextLabel.Image = Global.Aegis.My.Resources.Resources.error_red_64x64

                End Select
            Case ImageType.Warning

                Select Case _ImageSize

                    Case ImageSize.XSmall : TextLabel.Image = Global.Aegis.My.Resources.Resources.warning_16x16
                    Case ImageSize.Small : TextLabel.Image = Global.Aegis.My.Resources.Resources.warning_24x24
                    Case ImageSize.Medium : TextLabel.Image = Global.Aegis.My.Resources.Resources.warning_32x32
                    Case ImageSize.Large : TextLabel.Image = Global.Aegis.My.Resources.Resources.warning_48x48
                    Case ImageSize.XLarge : TextLabel.Image = Global.Aegis.My.Resources.Resources.warning_64x64

                End Select


            Case ImageType.Information
                Select Case _ImageSize

                    Case ImageSize.XSmall : TextLabel.Image = Global.Aegis.My.Resources.Resources.info_16x16
                    Case ImageSize.Small : TextLabel.Image = Global.Aegis.My.Resources.Resources.info_24x24
                    Case ImageSize.Medium : TextLabel.Image = Global.Aegis.My.Resources.Resources.info_32x32
                    Case ImageSize.Large : TextLabel.Image = Global.Aegis.My.Resources.Resources.info_48x48
                    Case ImageSize.XLarge : TextLabel.Image = Global.Aegis.My.Resources.Resources.info_64x64

                End Select

            Case Else
                TextLabel.Image = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' The Image and ImageSizing setters each pass their own new value and take the other value
    ''' from its current field.
    ''' </summary>
    Private Sub UpdateImage(ByVal NewImage As ImageType)
        UpdateImage(NewImage, _ImageSize)
    End Sub

    Private Sub UpdateImageSize(ByVal NewValue As ImageSize)
        UpdateImage(_Image, NewValue)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Pinning the minimum height and maximum width to the control makes TextLabel fill the
        ' control's height and never grow wider than it. Alignment is then recomputed because
        ' Me.Width may have changed.
        TextLabel.MinimumSize = New Size(0, Me.Height)
        TextLabel.MaximumSize = New Size(Me.Width, Me.Height)
        UpdateAlignment()
    End Sub


#End Region

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Event OptionsButtonPressed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event LinkClicked(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs)
    Public Event ToolTipLinkClicked(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs)
    Public Event ImageClicked(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub OptionsButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Re-raised with this control as sender and fresh EventArgs, so handlers never see the
        ' inner sender.
        RaiseEvent OptionsButtonPressed(Me, New System.EventArgs())
    End Sub

    Private Sub LabelXLin(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles TextLabel.MarkupLinkClick
        ' The MarkupLinkClickEventArgs are passed through unchanged, and only the sender is
        ' replaced with this control.
        RaiseEvent LinkClicked(Me, e)
    End Sub

    Private Sub SuperTooltip_MarkupLinkClick(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles SuperTooltip1.MarkupLinkClick
        ' Same forwarding as for TextLabel, but through a separate event, so listeners can tell
        ' tooltip links apart from links in the message.
        RaiseEvent ToolTipLinkClicked(Me, e)
    End Sub

#Region " Event Not Used "
    Private Sub UpdateMessage(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateAlignment()
    End Sub

#End Region

End Class
