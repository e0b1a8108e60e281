''' <summary>
''' A dialog that edits three theme properties whose names are given at construction: a colour with
''' opacity, a dash style and a size. All three are read and written by name through CallByName.
''' Each edit goes through a property setter that raises a cancellable PropertyChanging and then
''' PropertyChanged. The constructor attaches two PropertyChanged handlers only after loading the
''' start values: one keeps the controls in step, and the other writes the value to the theme at
''' once. Cancel writes back the values read at opening, and OK only closes.
''' </summary>
Public Class ColourOptions
    Inherits ChildFormSuperClass
    Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification

    ''' <summary>
    ''' The theme values read in the constructor, which ButtonCancel_Click writes back.
    ''' </summary>
    Private _originalColour As Color
    Private _originalDashStyle As System.Drawing.Drawing2D.DashStyle
    Private _originalSize As Single
    ''' <summary>
    ''' These are late-bound property names, so a name the theme lacks fails only when CallByName
    ''' runs.
    ''' </summary>
    Private _colourPropertyName As String
    Private _dashStylePropertyName As String
    Private _sizePropertyName As String

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event PropertyChanging(ByVal sender As Object, ByRef e As UUBase.Common.BindingList.CancelPropertyNotificationEventArgs) Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification.PropertyChanging

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    ''' <summary>
    ''' Nothing in this class sets this value, and neither PropertyChanged handler matches its
    ''' identifier, so a change never reaches the theme.
    ''' </summary>
    Private _DisplayBaseUnits As Boolean

    Public Const PI_HOLESCALE As String = "HoleScale"

    Private _HoleScale As Single
    Public Const PI_HOLECOLOR As String = "HoleColor"

    Private _HoleColor As Color
    ''' <summary>
    ''' Set while the HoleColor setter fills the colour controls, so that ChooseHoleColor ignores
    ''' the change events they raise.
    ''' </summary>
    Private _updatingHoleColorControls As Boolean
    Public Const PI_HOLELINESTYLE As String = "HoleLineStyle"

    Private _HoleLineStyle As System.Drawing.Drawing2D.DashStyle

    Public Property DisplayBaseUnits As Boolean
        Get
            DisplayBaseUnits = _DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' An equal value raises no events, which ends the loop when a handler sets a control
            ' back to the same value.
            If _DisplayBaseUnits = value Then Exit Property
            Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER, _DisplayBaseUnits, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel = False Then
                _DisplayBaseUnits = value
                RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property HoleScale As Single
        Get
            HoleScale = _HoleScale
        End Get
        Set(ByVal value As Single)
            If _HoleScale = value Then Exit Property
            Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs(PI_HOLESCALE, _HoleScale, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel Then Exit Property
            Dim oldValue As Single = _HoleScale
            _HoleScale = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(PI_HOLESCALE, oldValue, value, Nothing))
        End Set
    End Property
    Public Property HoleColor As Color
        Get
            HoleColor = _HoleColor
        End Get
        Set(ByVal value As Color)
            ' System.Drawing.Color equality also compares the name and known-colour state, so a
            ' named colour and the same ARGB value count as a change.
            If _HoleColor = value Then Exit Property
            Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs(PI_HOLECOLOR, _HoleColor, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel Then Exit Property

            Dim oldValue As Color = _HoleColor
            Dim result As Color
            ' The combo box gets the colour without alpha, because opacity is shown separately as
            ' a percentage.
            result = Color.FromArgb(value.R, value.G, value.B)

            ' Alpha is turned into a percentage: A=128 gives 128/255*100 = 50.2, which CInt rounds
            ' to 50, after clamping to the input's range.
            Dim vTrans As Double = (value.A / 255) * 100
            If vTrans > OpacityInput.MaxValue Then vTrans = OpacityInput.MaxValue
            If vTrans < OpacityInput.MinValue Then vTrans = OpacityInput.MinValue

            ' _HoleColor is stored before the controls are updated, and ChooseHoleColor does
            ' nothing while they are updated, so their change handlers do not call back into this
            ' setter.
            _HoleColor = value
            _updatingHoleColorControls = True
            Try
                HoleColorComboBox.SelectedColor = result
                OpacityInput.Value = CInt(vTrans)
            Finally
                _updatingHoleColorControls = False
            End Try
            ' The event carries the value exactly as passed in, alpha included, not the rounded
            ' percentage shown in the controls.
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(PI_HOLECOLOR, oldValue, _HoleColor, Nothing))
        End Set
    End Property

    Public Property HoleLineStyle As System.Drawing.Drawing2D.DashStyle
        Get
            HoleLineStyle = _HoleLineStyle
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.DashStyle)
            If _HoleLineStyle = value Then Exit Property
            Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs(PI_HOLELINESTYLE, _HoleLineStyle, value)
            RaiseEvent PropertyChanging(Me, e)
            If e.Cancel Then Exit Property
            Dim oldValue As System.Drawing.Drawing2D.DashStyle = _HoleLineStyle
            _HoleLineStyle = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(PI_HOLELINESTYLE, oldValue, value, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Only PropertyNotificationEventArgs are handled. HoleColor is not matched here because its
    ''' setter already updates its own controls.
    ''' </summary>
    Private Sub ColourOptions_Object_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim pN As UUBase.Common.BindingList.PropertyNotificationEventArgs = TryCast(e, UUBase.Common.BindingList.PropertyNotificationEventArgs)
        If pN Is Nothing Then Exit Sub

        Select Case e.PropertyName
            Case PI_HOLESCALE : Object_PropertyChanged_HoleScale(sender, pN)
            Case PI_HOLELINESTYLE : Object_PropertyChanged_HoleLineStyle(sender, pN)
        End Select
    End Sub

    Private Sub Object_PropertyChanged_HoleScale(ByVal sender As Object, ByVal e As UUBase.Common.BindingList.PropertyNotificationEventArgs)
        Dim baseValue As Single
        baseValue = CSng(e.NewValue)
        ' The check skips the write when the change came from the text box itself.
        If HoleScaleTextBox.Value = baseValue Then Exit Sub
        HoleScaleTextBox.Value = baseValue
    End Sub

    Private Sub Object_PropertyChanged_HoleLineStyle(ByVal sender As Object, ByVal e As UUBase.Common.BindingList.PropertyNotificationEventArgs)
        Dim baseValue As System.Drawing.Drawing2D.DashStyle
        baseValue = CType(CInt(e.NewValue), System.Drawing.Drawing2D.DashStyle)
        ' SelectedDashStyle is nullable, so an empty selection always counts as different and is
        ' overwritten.
        If Me.HoleLineStyleComboBox.SelectedDashStyle.HasValue AndAlso Me.HoleLineStyleComboBox.SelectedDashStyle.Value = baseValue Then Exit Sub
        Me.HoleLineStyleComboBox.SelectedDashStyle = baseValue
    End Sub


    Private Sub ChooseHoleColor()
        Dim result As Color
        Dim opacity As Integer
        If _updatingHoleColorControls Then Exit Sub
        result = HoleColorComboBox.SelectedColor
        ' The percentage goes back to alpha with integer division: 50 gives 255*50\100 = 127. So
        ' an alpha of 128 that passes through the controls comes back as 127.
        opacity = (255 * Convert.ToInt32(OpacityInput.Value)) \ 100
        ' This keeps the chosen RGB and replaces only its alpha before it goes through the
        ' HoleColor setter.
        HoleColor = Color.FromArgb(opacity, result)
    End Sub

    Private Sub ButtonOK_Click(ByVal s As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        ' Nothing needs saving here, because ApplyToTheme has already written each accepted change
        ' to the theme.
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal s As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        ' These writes go straight to the theme and do not go through this form's properties, so
        ' the controls are not refreshed before the form closes.
        CallByName(_global.Theme, _colourPropertyName, CallType.Set, _originalColour)
        CallByName(_global.Theme, _dashStylePropertyName, CallType.Set, _originalDashStyle)
        CallByName(_global.Theme, _sizePropertyName, CallType.Set, _originalSize)
        Me.Close()

    End Sub

    Private Sub OpacityInput_ValueChanged(ByVal s As Object, ByVal e As EventArgs) Handles OpacityInput.ValueChanged
        ChooseHoleColor()
    End Sub


    Private Sub TextBoxValidated(ByVal sender As Object, ByVal e As EventArgs) Handles HoleScaleTextBox.Validated
        ' This runs on Validated, so the scale is taken only after the text box loses focus and
        ' passes validation.
        HoleScale = Convert.ToSingle(HoleScaleTextBox.Value)
    End Sub

    Private Sub HoleLineStyle_Change() Handles HoleLineStyleComboBox.DashStyleSelected
        ' With no selection the style falls back to 0, which is DashStyle.Solid.
        HoleLineStyle = CType(If(HoleLineStyleComboBox.SelectedDashStyle.HasValue, CInt(HoleLineStyleComboBox.SelectedDashStyle.Value), 0), System.Drawing.Drawing2D.DashStyle)
    End Sub

    Private Sub HoleColor_Change() Handles HoleColorComboBox.SelectedColorChanged
        ChooseHoleColor()
    End Sub

    ''' <summary>
    ''' Edits three properties of the theme, named by the caller: a colour, a dash style and a
    ''' size (e.g. SurveyedHoleColor, SurveyedHoleLineStyle, SurveyedHoleScale). Changes go to the
    ''' theme at once; Cancel puts the values found at opening back.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, title As String, colourPropertyName As String, dashStylePropertyName As String, sizePropertyName As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        Text = title
        _colourPropertyName = colourPropertyName
        _dashStylePropertyName = dashStylePropertyName
        _sizePropertyName = sizePropertyName
        ' The casts fail if a named theme property does not hold the expected type.
        _originalColour = CType(CallByName(_global.Theme, _colourPropertyName, CallType.Get), Color)
        _originalDashStyle = CType(CallByName(_global.Theme, _dashStylePropertyName, CallType.Get), System.Drawing.Drawing2D.DashStyle)
        _originalSize = CSng(CallByName(_global.Theme, _sizePropertyName, CallType.Get))

        ' No handlers are attached yet, so these start-up assignments do not write to the theme.
        ' Setting the combo box and opacity again below still runs ChooseHoleColor. An alpha of
        ' 128 then becomes 127 in this form, while the theme keeps 128.
        HoleColor = _originalColour
        HoleColorComboBox.SelectedColor = Color.FromArgb(_originalColour.R, _originalColour.G, _originalColour.B)
        OpacityInput.Value = (CInt(_originalColour.A) * 100) \ 255
        HoleLineStyle = _originalDashStyle
        HoleLineStyleComboBox.SelectedDashStyle = _originalDashStyle
        HoleScale = _originalSize
        HoleScaleTextBox.Value = _originalSize
        ' Handlers run in the order they were added: the controls are synced first, then the theme
        ' is written.
        AddHandler PropertyChanged, AddressOf ColourOptions_Object_PropertyChanged
        AddHandler PropertyChanged, AddressOf ApplyToTheme
    End Sub

    ''' <summary>Writes the edited value to the theme property it stands for.</summary>
    Private Sub ApplyToTheme(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' The current property values are written, not the event arguments, so each case reflects
        ' the stored field after the setter finished.
        Select Case e.PropertyName
            Case PI_HOLECOLOR : CallByName(_global.Theme, _colourPropertyName, CallType.Set, HoleColor)
            Case PI_HOLELINESTYLE : CallByName(_global.Theme, _dashStylePropertyName, CallType.Set, HoleLineStyle)
            Case PI_HOLESCALE : CallByName(_global.Theme, _sizePropertyName, CallType.Set, HoleScale)
        End Select
    End Sub

End Class
