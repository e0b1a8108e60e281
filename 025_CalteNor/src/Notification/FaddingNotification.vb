' Builds a small notification window from a title, message, font and optional image. On Load it
' places itself near the owner's bottom-right corner, and if asked it closes itself after a delay.
' The Load handler sets the position, and the Shown handler starts the close timer, whose tick
' stops it before calling Close. The height, timer flag and delay are read only when Load and
' Shown fire, so set them before showing the form.
Namespace Notification
<System.ComponentModel.LicenseProvider(GetType(Global.a.ca))> _
Partial Public Class FaddingNotification

    Private shutDownTimer As System.Windows.Forms.Timer
    Private _UseShutdownTimer As Boolean
    Private _ShutdownTimerDelay As Integer

    Public Sub New(ByVal title As String, ByVal message As String, ByVal textFont As Font)
        ' Passes Nothing as the image, leaving the picture box empty.
        Me.New(title, message, textFont, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the message (and image) under the title; it opens at the owner's bottom right and,
    ''' with UseShutdownTimer, closes itself after ShutdownTimerDelay.
    ''' </summary>
    Public Sub New(ByVal title As String, ByVal message As String, ByVal textFont As Font, ByVal img As Image)
        InitializeComponent()
        Text = title
        MessageLabel.Text = message
        MessageLabel.Font = textFont
        IconPictureBox.Image = img
        AddHandler Load, AddressOf SetupSizeAndPosition
        AddHandler Shown, AddressOf StartShutdownTimer
    End Sub

    Public WriteOnly Property MessageAlignment() As ContentAlignment
        Set(ByVal Value As ContentAlignment)
            MessageLabel.TextAlign = Value
        End Set
    End Property

    Public WriteOnly Property UseShutdownTimer() As Boolean
        Set(ByVal Value As Boolean)
            _UseShutdownTimer = Value
        End Set
    End Property

    Public WriteOnly Property ShutdownTimerDelay() As Integer
        Set(ByVal Value As Integer)
            _ShutdownTimerDelay = Value
        End Set
    End Property

    Public WriteOnly Property MessageColor() As System.Drawing.Color
        Set(ByVal Value As System.Drawing.Color)
            MessageLabel.ForeColor = Value
        End Set
    End Property

    Public WriteOnly Property FormHeight() As Integer
        Set(ByVal value As Integer)
            Height = value
        End Set
    End Property
    '-----------------------------------------

    Private Sub StartShutdownTimer(ByVal sender As Object, ByVal e As EventArgs)
        ' Both this flag and the delay are read here at Shown. The delay is in milliseconds and
        ' must be at least 1, because the Windows Forms timer rejects smaller intervals.
        If _UseShutdownTimer Then
            shutDownTimer = New Timer
            shutDownTimer.Interval = _ShutdownTimerDelay
            AddHandler shutDownTimer.Tick, AddressOf MyClose

            shutDownTimer.Start()
        End If
    End Sub
    '-----------------------------------------
    Private Sub SetupSizeAndPosition(ByVal sender As Object, ByVal e As EventArgs)
        'Setup control position
        Left = Owner.Left + Owner.Width - Width - 25
        ' With the Left assignment above, this leaves 25 pixels between the form and the owner's
        ' right and bottom edges. For example, owner Top 100, Height 600 and form Height 150 give
        ' 100 + 600 - 150 - 25 = 525. Owner must be set, as by Show(owner).
        Top = Owner.Top + Owner.Height - Height - 25
    End Sub
    '-----------------------------------------
    Private Sub MyClose()

        ' Stopping first means the delay acts only once, even if Close does not end the form at
        ' once.
        shutDownTimer.Stop()
        Close()

    End Sub
    '-----------------------------------------
    Shared Sub New()
        ' LicenseManager.Validate throws here if no valid license is granted, which stops the type
        ' from being used at all.
        System.ComponentModel.LicenseManager.Validate(GetType(FaddingNotification))
    End Sub

End Class
End Namespace
