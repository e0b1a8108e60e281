' Edits the theme's planned-hole overlay settings in a dialog and writes each change straight back
' to the theme. Each public property mirrors one control, updates that control in its setter and
' raises PropertyChanged. Control events write back into the properties, and the equality guards
' stop the loop. The constructor loads the current values before it subscribes ApplyToTheme, so
' loading does not touch the theme. A clone taken at opening is put back on Cancel.
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports CalteNor.Common.BindingComponents

Public Class HoleOverlayOptions
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Snapshot cloned from the theme at construction; Cancel assigns it back to the theme.
    ''' </summary>
    Private _Settings As HoleOverlaySettings

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "User Visible Properties"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Dim _DisplayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _DisplayBaseUnits = value Then
                Return
            End If

            _DisplayBaseUnits = value
            ' Only forwarded to the width box; ApplyToTheme ignores this property's notification.
            HoleWidthTextbox.DisplayBaseUnits = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DisplayBaseUnits"))
        End Set
    End Property

    Dim _showOverlay As Boolean
    Public Const PI_SHOW_OVERLAY = "ShowOverlay"
    Public Property ShowOverlay As Boolean
        Get
            Return _showOverlay
        End Get
        Set(value As Boolean)
            If (value = _showOverlay) Then Return

            _showOverlay = value
            ' Setting the switch raises its ValueChanged, whose handler sets ShowOverlay again;
            ' the equality guard above ends that round trip.
            SwitchPlannedOverlay.Value = value

            HoleWidthTextbox.Enabled = value
            HoleColorDropdown.Enabled = value

            LineStyleNUD.Enabled = value
            HoleLineStyleDropdown.Enabled = value

            OnPropertyChanged(PI_SHOW_OVERLAY)
        End Set
    End Property

    Dim _HoleWidth As Single
    Public Const PI_HOLEWIDTH = "HoleWidth"
    Public Property HoleWidth As Single
        Get
            Return _HoleWidth
        End Get
        Set(value As Single)
            If _HoleWidth = value Then Return

            _HoleWidth = value

            HoleWidthTextbox.Value = value
            OnPropertyChanged(PI_HOLEWIDTH)
        End Set
    End Property

    Dim _HoleColor As Color
    Private _updatingColorControls As Boolean
    Public Const PI_HOLECOLOR = "HoleColor"
    Public Property HoleColor As Color
        Get
            Return _HoleColor
        End Get
        Set(value As Color)
            If _HoleColor = value Then Return

            _HoleColor = value

            ' Splits ARGB into an opaque base colour for the dropdown and an opacity percentage
            ' for LineStyleNUD, e.g. A=128 gives 128/255*100 ≈ 50.2, stored as 50.
            Dim baseColor As Color = Color.FromArgb(value.R, value.G, value.B)
            Dim opacity As Double = value.A / 255 * 100

            ' Clamped to the spinner's range so assigning Value cannot fall outside it.
            If opacity > LineStyleNUD.MaxValue Then
                opacity = LineStyleNUD.MaxValue
            End If

            If opacity < LineStyleNUD.MinValue Then
                opacity = LineStyleNUD.MinValue
            End If

            ' Setting either control fires SetClrValues, which would rebuild HoleColor from a
            ' half-updated pair; the flag makes it return early until both controls are set.
            _updatingColorControls = True
            Try
                HoleColorDropdown.SelectedColor = baseColor
                LineStyleNUD.Value = CInt(opacity)
            Finally
                _updatingColorControls = False
            End Try

            OnPropertyChanged("HoleColor")
        End Set
    End Property

    Dim _HoleLineStyle As System.Drawing.Drawing2D.DashStyle
    Public Const PI_HOLELINESTYLE = "HoleLineStyle"
    Public Property HoleLineStyle As System.Drawing.Drawing2D.DashStyle
        Get
            Return _HoleLineStyle
        End Get
        Set(value As System.Drawing.Drawing2D.DashStyle)
            If _HoleLineStyle = value Then Return
            _HoleLineStyle = value

            HoleLineStyleDropdown.SelectedDashStyle = value

            OnPropertyChanged("HoleLineStyle")
        End Set
    End Property

#End Region

    Private Sub SetClrValues()
        If _updatingColorControls Then Return
        Dim clr As Color = HoleColorDropdown.SelectedColor
        ' Turns the percentage back into alpha with integer division, e.g. 50 gives 12750 \ 100 =
        ' 127, so a loaded alpha of 128 comes back as 127. FromArgb(alpha, clr) keeps clr's RGB.
        Dim alpha As Integer = CInt(Me.LineStyleNUD.Value * 255) \ 100
        HoleColor = Color.FromArgb(alpha, clr)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As System.EventArgs) Handles ButtonOK.Click
        DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As System.EventArgs) Handles ButtonCancel.Click
        DialogResult = Global.System.Windows.Forms.DialogResult.Cancel

        ' Restores the opening snapshot, undoing the changes ApplyToTheme wrote while the dialog
        ' was open.
        _global.Theme.PlannedHoleOverlaySettings = _Settings

        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' Ctrl+U sets the snapshot's thickness to 5, which reaches the theme only if Cancel later
        ' restores that snapshot. The key is still passed to the base class.
        If (keyData = (Keys.Control Or Keys.U)) Then
            _Settings.OverlayLineStyle.Thickness = 5
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub SwitchPlannedOverlay_ValueChanged(sender As Object, e As EventArgs) Handles SwitchPlannedOverlay.ValueChanged
        ShowOverlay = SwitchPlannedOverlay.Value
    End Sub

    Private Sub HoleWidthTextbox_ValueChanged(sender As Object, e As EventArgs) Handles HoleWidthTextbox.RoundedValueChanged
        HoleWidth = CSng(HoleWidthTextbox.Value)
    End Sub

    Private Sub HoleColorDropdown_SelectedColorChanged(sender As Object, e As EventArgs) Handles HoleColorDropdown.SelectedColorChanged
        SetClrValues()
    End Sub

    Private Sub HoleLineStyleDropdown_SelectedValueChanged(sender As Object, e As EventArgs) Handles HoleLineStyleDropdown.SelectedValueChanged
        ' A null selection falls back to 0, which is DashStyle.Solid.
        HoleLineStyle = CType(If(HoleLineStyleDropdown.SelectedDashStyle, 0), System.Drawing.Drawing2D.DashStyle)
    End Sub

    Private Sub LineStyleNUD_ValueChanged(sender As Object, e As EventArgs) Handles LineStyleNUD.ValueChanged
        SetClrValues()
    End Sub

    ''' <summary>
    ''' Edits the theme's planned-hole overlay settings (shown or not, line width, colour, dash).
    ''' Changes go to the theme at once; Cancel puts back the settings found at opening.
    ''' settingsKey names the overlay's colour setting of the caller; the theme holds them all.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, settingsKey As String, title As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        Text = title
        Dim current As HoleOverlaySettings = _global.Theme.PlannedHoleOverlaySettings
        _Settings = current.Clone()
        ' Starts the field at the opposite value so the setter's guard does not skip it. This
        ' makes sure the switch and the enabled state of the other controls get set.
        _showOverlay = Not current.ShowHoleOverlay
        ShowOverlay = current.ShowHoleOverlay
        HoleWidth = current.OverlayLineStyle.Thickness
        HoleColor = current.OverlayLineStyle.Color
        HoleLineStyle = current.OverlayLineStyle.DashStyle
        ' Subscribed only after the values are loaded, so the assignments above do not write to
        ' the theme.
        AddHandler PropertyChanged, AddressOf ApplyToTheme
    End Sub

    Private Sub ApplyToTheme(sender As Object, e As PropertyChangedEventArgs)
        ' Reads the theme's settings object on each change and edits it in place.
        Dim settings As HoleOverlaySettings = _global.Theme.PlannedHoleOverlaySettings
        If e.PropertyName = PI_SHOW_OVERLAY Then
            settings.ShowHoleOverlay = ShowOverlay
        ElseIf e.PropertyName = PI_HOLEWIDTH OrElse e.PropertyName = PI_HOLECOLOR OrElse e.PropertyName = PI_HOLELINESTYLE Then
            ' Any width, colour or dash change rebuilds the whole line style from all three
            ' current property values.
            settings.OverlayLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(HoleColor, HoleWidth, HoleLineStyle)
        End If
    End Sub

End Class
