' Fades a dialog in when it is shown and, when FadeOut is set, fades it out before letting it
' close. One timer field drives both phases: the Shown handler attaches the fade-in tick to it.
' The FormClosing handler cancels the first close, swaps in a fresh timer with the fade-out tick,
' and that tick calls Close again once opacity reaches zero. flagNoFadeIn marks that second close
' so it passes straight through.
Namespace Notification
<System.ComponentModel.LicenseProvider(GetType(Global.a.ca))>
Partial Public Class FaddingDialogBase


    '-----------------------------------------
    Dim MyTimer As Timer
    ''' <summary>
    ''' Set only when fade-out has finished; it lets the second FormClosing go through instead of
    ''' starting another fade.
    ''' </summary>
    Dim flagNoFadeIn As Boolean
    '-----------------------------------------
    Dim _OpacityRate As Double
    Dim _FadeOut As Boolean
    '-----------------------------------------
    ''' <summary>
    ''' The dialog fades in when shown and, with FadeOut, out when closed: 0.1 opacity a 100 ms
    ''' tick.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MyTimer = New Timer With {.Interval = 100}
        _OpacityRate = 0.1
        AddHandler Shown, AddressOf MyShow
        AddHandler FormClosing, AddressOf MyClose
    End Sub
    '-----------------------------------------
    Private Sub MyClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If FadeOut Then
            If Not flagNoFadeIn Then
                ' Cancelling keeps the form up while it fades; MyTick_Close closes it again at
                ' zero opacity.
                e.Cancel = True
                Dim interval As Integer = 100
                ' Stops a fade-in that may still be running so two ticks never change Opacity at
                ' once; the field is Nothing after fade-in completes.
                If MyTimer IsNot Nothing Then
                    MyTimer.Stop()
                    MyTimer.Dispose()
                End If
                MyTimer = New Timer
                MyTimer.Interval = interval
                AddHandler MyTimer.Tick, AddressOf MyTick_Close
                MyTimer.Start()
            End If
        End If
    End Sub
    '-----------------------------------------
    Private Sub MyShow(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler MyTimer.Tick, AddressOf MyTick_Show
        ' Starts fully transparent; with the default 0.1 step on a 100 ms interval, the form is
        ' opaque after about ten ticks, roughly one second.
        Opacity = 0
        MyTimer.Start()
    End Sub
    '-----------------------------------------
#Region " Public Properties "
    Protected Property TimerInterval() As Integer
        Get
            Return MyTimer.Interval
        End Get
        Set(ByVal Value As Integer)
            MyTimer.Interval = Value
        End Set
    End Property
    '-----------------------------------------
    Public Property OpacityRate() As Double
        Get
            Return _OpacityRate
        End Get
        Set(ByVal Value As Double)
            _OpacityRate = Value
        End Set
    End Property
    Public Property FadeOut() As Boolean
        Get
            Return _FadeOut
        End Get
        Set(ByVal Value As Boolean)
            _FadeOut = Value
        End Set
    End Property
#End Region
    '-----------------------------------------
    Private Sub MyTick_Show()
        ' Form.Opacity is clamped to 1.0, so the last step cannot overshoot, and the Else branch
        ' ends the fade on the following tick.
        If Opacity < 1.0 Then
            Opacity += _OpacityRate
        Else
            MyTimer.Stop()
            MyTimer = Nothing
        End If
    End Sub
    '-----------------------------------------
    Private Sub MyTick_Close()
        If Opacity > 0.0 Then
            Opacity -= _OpacityRate
        Else
            MyTimer.Stop()
            ' Set before Close so MyClose lets this close through rather than cancelling it again.
            flagNoFadeIn = True
            Close()
        End If
    End Sub
    '-----------------------------------------
    Shared Sub New()
        ' Runs once before the type is first used; LicenseManager.Validate throws when no valid
        ' license is granted, so the form cannot be created then.
        System.ComponentModel.LicenseManager.Validate(GetType(FaddingDialogBase))
    End Sub
    '-----------------------------------------
End Class
End Namespace
