''' <summary>
''' Wraps the DotNetBar ToastNotification for one parent control. It keeps the message, icon and
''' parent, and stores the handle returned by Show in _toast_id; a nonzero handle means a toast is
''' up. ShowNew stores new content and calls New_Toast, which closes any current toast and then
''' shows again. While a toast is displayed, the timer repeats that close-and-show cycle. The toast
''' is closed when the parent is disposed or is taken out of its container.
''' </summary>
Public Class AegisToastNotification

    Dim _toast_id As IntPtr
    Dim _timer As Timer
    Dim _parent As Control
    Dim _timer_enabled As Boolean
    Dim _message As String
    Dim _icon As Image

    ''' <summary>
    ''' Shows a toast with the message and icon on the parent; while it is displayed it is shown again every
    ''' interval milliseconds. It closes with its parent.
    ''' </summary>
    Public Sub New(message As String, parent As Control, text_color As Color, icon As Image, interval As Integer)
        _timer = New Timer With {.Interval = interval}
        AddHandler _timer.Tick, Sub(sender, e) _Timer_Tick()
        AddHandler parent.Disposed, Sub(sender, e) _parent_disposed()
        AddHandler parent.ParentChanged, Sub(sender, e)
                                             ' ParentChanged also fires when the control moves to
                                             ' another container, so the toast is closed only when
                                             ' the new Parent is Nothing.
                                             If parent.Parent Is Nothing Then _parent_removed()
                                         End Sub
        ShowNew(message, parent, text_color, icon)
    End Sub

    Public Sub Show()

        If Me.Are_Toast_Displayed Then Exit Sub

        _toast_id = DevComponents.DotNetBar.ToastNotification.Show(_parent, _message, Me.Icon)

        ' An interval of zero or less means the toast is shown once and never repeated.
        If _timer.Interval > 0 AndAlso Not _timer_enabled Then _timer.Start()

    End Sub

    Public Sub ShowNew(message As String, parent As Control, text_color As Color, icon As Image)

        ' ToastForeColor is a shared DotNetBar setting, so the color also applies to every toast
        ' shown afterwards.
        DevComponents.DotNetBar.ToastNotification.ToastForeColor = text_color
        _message = message
        _parent = parent
        _icon = icon

        Me.New_Toast()

    End Sub

    Public Sub Close()

        Select Case Me.Are_Toast_Displayed

            Case True

                DevComponents.DotNetBar.ToastNotification.Close(_parent, _toast_id)

                ' Resetting the handle to zero makes Are_Toast_Displayed return False, so a later
                ' Show is not skipped.
                _toast_id = Nothing

        End Select


    End Sub

    Private Sub New_Toast()

        ' Close must come first because Show returns early while a toast is displayed.
        Me.Close()

        Me.Show()

    End Sub

    Private Function Are_Toast_Displayed() As Boolean

        Return _toast_id.ToInt32 <> 0

    End Function

#Region "   Properties"

    Public ReadOnly Property Message As String
        Get
            Return _message
        End Get

    End Property


    Public Property Icon As Image
        Get
            Return _icon
        End Get
        Set(value As Image)

            _icon = value

            ' Show returns early while a toast is up, so the new icon appears on the next
            ' close-and-show cycle.
            Me.Show()

        End Set
    End Property

#End Region

    Private Sub _Timer_Tick()

        If Me.Are_Toast_Displayed Then Me.New_Toast()

    End Sub

    Private Sub _parent_disposed()

        Me.Close()

    End Sub

    Private Sub _parent_removed()

        Me.Close()

    End Sub

End Class
