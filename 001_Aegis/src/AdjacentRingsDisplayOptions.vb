' Dialog for editing how adjacent-ring holes are drawn (thickness, colour with opacity, dash
' style) and the ring tolerance, writing each edit straight into the shared theme. Property
' setters update both the backing field and the matching control, then raise PropertyChanged.
' ApplyToTheme handles that event and copies the changed value into the theme. Control handlers go
' the other way: they set only the field and raise the same event. Cancel restores the theme from
' a snapshot taken at construction, so the snapshot must be cloned before any edit reaches the
' theme.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base.Utility
Imports UUBase.Common.Math
Imports CalteNor.Common.BindingComponents

Public Class AdjacentRingsDisplayOptions
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Cloned copy of the theme settings taken before any edit; Cancel loads it back into the
    ''' theme, and Ctrl+U alters it.
    ''' </summary>
    Dim m_orig As AdjacentRingsDisplaySettings

    ''' <summary>The theme's adjacent-ring look: each change goes to the theme at once; Cancel loads the snapshot m_orig back.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        Dim settings = _global.Theme.AdjacentRingSettings
        m_orig = settings.Clone()
        ' These setters run before ApplyToTheme is subscribed, so loading the current values fills
        ' the controls without writing anything back to the theme.
        HoleScale = settings.AdjacentRingsHoleStyle.Thickness
        HoleColor = settings.AdjacentRingsHoleStyle.Color
        HoleLineStyle = settings.AdjacentRingsHoleStyle.DashStyle
        RingTolerance = settings.AdjacentRingTolerance
        ' The control handlers are attached only after the controls were filled above, so filling
        ' them cannot trigger these handlers during construction.
        AddHandler HoleColorDropdown.SelectedColorChanged, AddressOf HoleColorDropdown_ColorSelected
        AddHandler HoleLineStyleDropdown.DashStyleSelected, Sub(ds) HoleLineStyleDropdown_DashStyleSelected()
        AddHandler PropertyChanged, AddressOf ApplyToTheme
    End Sub

    ''' <summary>
    ''' Dispatches on the property name raised by OnPropertyChanged. Names without a case here, such
    ''' as SelectedRing, leave the theme unchanged.
    ''' </summary>
    Private Sub ApplyToTheme(sender As Object, e As PropertyChangedEventArgs)
        Dim settings = _global.Theme.AdjacentRingSettings
        Select Case e.PropertyName
            Case PI_HOLE_SCALE : settings.AdjacentRingsHoleStyle.Thickness = m_holeScale
            Case PI_HOLE_COLOR : settings.AdjacentRingsHoleStyle.Color = m_holeColor
            Case PI_HOLE_LINE_STYLE : settings.AdjacentRingsHoleStyle.DashStyle = m_holeLineStyle
            Case PI_RING_TOLERANCE : settings.AdjacentRingTolerance = m_ringTolerance
        End Select
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Const SELECTED_RING_PROPERTY_IDENTIFIER As String = "SelectedRing"
    Dim m_selectedRing As RingEntity
    Public Property SelectedRing As RingEntity
        Get
            Return m_selectedRing
        End Get
        Set(value As RingEntity)
            ' This is a reference comparison, so setting the same ring again neither retitles the
            ' form nor raises the event.
            If m_selectedRing IsNot value Then
                m_selectedRing = value
                Me.Text = If(m_selectedRing Is Nothing, My.Resources.UI_Strings.str_Adjacent_Ring_Display_Options, String.Format(My.Resources.UI_Strings.str_Adjacent_Ring_Display_Options1, m_selectedRing.Id))
                OnPropertyChanged(SELECTED_RING_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const PI_HOLE_SCALE As String = "HoleScale"
    Dim m_holeScale As Single
    Public Property HoleScale As Single
        Get
            Return m_holeScale
        End Get
        Set(value As Single)
            If m_holeScale <> value Then
                m_holeScale = value
                Me.HoleScaleTextbox.Value = value
                OnPropertyChanged(PI_HOLE_SCALE)
            End If
        End Set
    End Property

    Public Const PI_HOLE_COLOR As String = "HoleColor"
    Dim m_holeColor As Color
    Public Property HoleColor As Color
        Get
            Return m_holeColor
        End Get
        Set(value As Color)
            If m_holeColor <> value Then
                ' The dropdown shows only the opaque RGB part, and alpha goes to the opacity box
                ' as a percentage. For example, A=128 gives 128/255*100 ≈ 50.2, which CInt rounds
                ' to 50, after clamping to the box's range.
                Dim cValue As Color = Color.FromArgb(value.R, value.G, value.B)
                Dim opacityF As Double = (value.A / 255) * 100

                If opacityF > HoleOpacityNUD.MaxValue Then
                    opacityF = HoleOpacityNUD.MaxValue
                End If
                If opacityF < HoleOpacityNUD.MinValue Then
                    opacityF = HoleOpacityNUD.MinValue
                End If
                ' The full ARGB value, alpha included, is what ApplyToTheme writes to the theme.
                m_holeColor = value
                HoleColorDropdown.SelectedColor = cValue
                HoleOpacityNUD.Value = CInt(opacityF)
                OnPropertyChanged(PI_HOLE_COLOR)
            End If
        End Set
    End Property

    Public Const PI_HOLE_LINE_STYLE As String = "HoleLineStyle"
    Dim m_holeLineStyle As Drawing2D.DashStyle
    Public Property HoleLineStyle As Drawing2D.DashStyle
        Get
            Return m_holeLineStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            If m_holeLineStyle <> value Then
                m_holeLineStyle = value
                HoleLineStyleDropdown.SelectedDashStyle = value
                OnPropertyChanged(PI_HOLE_LINE_STYLE)
            End If
        End Set
    End Property

    Public Const PI_RING_TOLERANCE As String = "RingTolerance"
    Dim m_ringTolerance As Double
    Public Property RingTolerance As Double
        Get
            Return m_ringTolerance
        End Get
        Set(value As Double)
            If m_ringTolerance <> value Then
                m_ringTolerance = value
                Me.RingToleranceTextbox.Value = value
                OnPropertyChanged(PI_RING_TOLERANCE)
            End If
        End Set
    End Property


    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' Edits are already in the theme, so OK only closes the dialog.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        ' Puts back every setting captured at construction, undoing all live edits made in the
        ' dialog.
        _global.Theme.AdjacentRingSettings.Load(m_orig)
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Control Or Keys.U) Then
            ' Ctrl+U changes the snapshot's thickness to 1, so a later Cancel restores a thickness
            ' of 1 rather than the original one. The key still goes on to the base class.
            m_orig.AdjacentRingsHoleStyle.Thickness = 1.0F
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    Private Sub HoleColorDropdown_ColorSelected(sender As Object, e As EventArgs)
        Dim color As Color = Me.HoleColorDropdown.SelectedColor
        ' Turns the opacity percentage back into alpha with integer division. For example, 50%
        ' gives 255*50 \ 100 = 127, so a start alpha of 128 comes back as 127.
        Dim transparencyF As Integer = (255 * Convert.ToInt32(Me.HoleOpacityNUD.Value) \ 100)

        Me.HoleColor = Color.FromArgb(transparencyF, color)
    End Sub

    ''' <summary>
    ''' Runs on Validated and sets the field directly rather than through HoleScale, so the textbox
    ''' is not written back. The event still reaches ApplyToTheme.
    ''' </summary>
    Private Sub HoleScaleTextbox_Value_Changed() Handles HoleScaleTextbox.Validated
        Dim val As Single = Convert.ToSingle(Me.HoleScaleTextbox.Value)

        If val <> m_holeScale Then
            m_holeScale = val
            OnPropertyChanged(PI_HOLE_SCALE)
        End If
    End Sub

    Private Sub RingToleranceTextbox_ValueChanged() Handles RingToleranceTextbox.Validated
        Dim val As Double = Me.RingToleranceTextbox.Value

        If val <> m_ringTolerance Then
            m_ringTolerance = val
            OnPropertyChanged(PI_RING_TOLERANCE)
        End If
    End Sub

    Private Sub HoleLineStyleDropdown_DashStyleSelected()
        ' SelectedDashStyle is nullable. When it is empty, this comparison is not True, so the
        ' code goes on and falls back to Solid below.
        If m_holeLineStyle = Me.HoleLineStyleDropdown.SelectedDashStyle Then
            Return
        End If
        m_holeLineStyle = If(Me.HoleLineStyleDropdown.SelectedDashStyle.HasValue, Me.HoleLineStyleDropdown.SelectedDashStyle.Value, Drawing2D.DashStyle.Solid)
        OnPropertyChanged(PI_HOLE_LINE_STYLE)
    End Sub

End Class
