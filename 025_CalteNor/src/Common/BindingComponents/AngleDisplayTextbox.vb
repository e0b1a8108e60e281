' Shows an angle value in a textbox with a unit label beside it, formatting it through an
' IAngleConverter, an optional rounding provider or plain ToString. Setting Value or
' AngularConvention calls DisplayAngle to rewrite the text. When the textbox is validated, its
' text is parsed back into the stored angle and the control raises its own Validated. On each size
' change, DrawGrid first fixes a DPI factor shared by all instances, then AlignControls places the
' label after the textbox. Widths set through AngleTextBoxWidth are multiplied by that shared
' factor.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports UUBase.Common.Classes
Imports UUBase.Common.Math

Namespace Common.BindingComponents
<Designer(GetType(AngleDisplayTextboxDesigner))> _
Public Class AngleDisplayTextbox

    ''' <summary>
    ''' Screen DPI divided by 96, shared by every instance; it stays 0 until the first DrawGrid call
    ''' and is then computed only once, e.g. 120 DPI gives 1.25.
    ''' </summary>
    Private Shared dpiScale As Single = 0


    Public Sub New()
        MyBase.New()



        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Unscaled width as last set through AngleTextBoxWidth; the real textbox width is this times
    ''' dpiScale.
    ''' </summary>
    Dim textboxWidth As Integer

    Private _inSetMode As Boolean


    Private _isEditable As Boolean

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)

        ' Fixes the shared DPI factor on the first size change, so later AngleTextBoxWidth and
        ' UnitLabelWidth calls work with a nonzero scale.
        DrawGrid(Me)

        AlignControls()
    End Sub

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value

            Me.StromaTextbox.Font = Value


            UnitLabel.Font = Value
        End Set
    End Property


    <RefreshProperties(RefreshProperties.All)> _
    Public Property AngleTextBoxWidth() As Integer
        Get
            Return textboxWidth
        End Get
        Set(ByVal Value As Integer)
            textboxWidth = Value

            ' Scales by the shared factor, e.g. 100 at 1.25 gives a 125-pixel textbox.
            Me.StromaTextbox.Width = CInt(textboxWidth * dpiScale)
        End Set
    End Property

    <RefreshProperties(RefreshProperties.All)> _
    Public ReadOnly Property UnitLabelWidth() As Integer
        Get
            ' Scales and then divides back, so the result is about the control width minus the
            ' unscaled width: width 200, textboxWidth 100 and scale 1.25 give w = 125, 125 / 1.25
            ' = 100, result 100, while AlignControls gives the label 200 - 125 = 75.
            Dim w As Integer = CInt(textboxWidth * dpiScale)

            Return Me.Width - CInt(w / dpiScale)
        End Get
    End Property

    <DisplayName("Is Editable"), Description("Indicates whether the user can enter values into the control or not."), RefreshProperties(RefreshProperties.All)> _
    Public Property IsEditable() As Boolean
        Get
            Return _isEditable
        End Get
        Set(ByVal Value As Boolean)
            _isEditable = Value

            ' Editable mode makes the control a tab stop with a normal sunken input box; read-only
            ' mode drops the border and uses the control background colour.
            If _isEditable Then
                Me.TabStop = True
                Me.StromaTextbox.ReadOnly = False
                Me.StromaTextbox.BackColor = SystemColors.Window
                Me.StromaTextbox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

            Else
                Me.TabStop = False
                Me.StromaTextbox.ReadOnly = True
                Me.StromaTextbox.BackColor = SystemColors.Control
                Me.StromaTextbox.BorderStyle = System.Windows.Forms.BorderStyle.None
            End If
        End Set
    End Property

    <DisplayName("Textbox Back Color"), Description("Controls the back color of the textbox used for data entry."), RefreshProperties(RefreshProperties.All)> _
    Public Property TextboxBackColor() As Color
        Get
            Return Me.StromaTextbox.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.StromaTextbox.BackColor = Value
        End Set
    End Property

    <DisplayName("Textbox Alignment"), Description("Controls how the text is aligned within the textbox."), RefreshProperties(RefreshProperties.All)> _
    Public Property TextboxAlignment() As HorizontalAlignment
        Get
            Return Me.StromaTextbox.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me.StromaTextbox.TextAlign = Value
        End Set
    End Property

    Private _isDumpConvention As Boolean

    <DisplayName("Is Dump Convention"), Description("Indicates that the text box will display the angle as if it were a dump convention angle, affectively ignoring the 3rd and 4th quadrant."), RefreshProperties(RefreshProperties.All)> _
    Public Property IsDumpConvention() As Boolean
        Get
            Return _isDumpConvention
        End Get
        Set(ByVal Value As Boolean)
            _isDumpConvention = Value
        End Set
    End Property


    Private _ignoreAngularConverter As Boolean

    <DisplayName("Ignore Angular Converter"), Description("No angular conversion will be applied to the input values. It is up to the code to do that."), RefreshProperties(RefreshProperties.All)> _
    Public Property IgnoreAngularConverter() As Boolean
        Get
            Return _ignoreAngularConverter
        End Get
        Set(ByVal Value As Boolean)
            _ignoreAngularConverter = Value
        End Set
    End Property

    Private _roundingProvider As UUBase.Common.Math.Rounding
    Public Property RoundingProvider() As UUBase.Common.Math.Rounding
        Get
            Return _roundingProvider
        End Get
        Set(value As UUBase.Common.Math.Rounding)
            _roundingProvider = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the control at least as tall as the textbox, centres the textbox vertically with
    ''' integer division (height 25 and textbox 20 give top 2), and gives the label the remaining
    ''' width to the right of the textbox.
    ''' </summary>
    Private Sub AlignControls()
        If Me.Height < StromaTextbox.Height Then
            Me.Height = StromaTextbox.Height
        End If

        Me.StromaTextbox.Top = (Me.Height - StromaTextbox.Height) \ 2

        UnitLabel.Location = New Point(Me.StromaTextbox.Width, 0)

        Me.UnitLabel.Width = Me.Width - Me.StromaTextbox.Width
    End Sub


    ''' <summary>
    ''' Computes dpiScale from this control's Graphics only on the first call; the Graphics is
    ''' disposed in Finally even if reading DpiX throws.
    ''' </summary>
    Private Shared Sub DrawGrid(ByVal adt As AngleDisplayTextbox)
        If dpiScale <= 0 Then
            Dim g As Graphics = adt.CreateGraphics()

            Try
                dpiScale = g.DpiX / 96

            Finally
                g?.Dispose()
            End Try

        End If
    End Sub


    Private _angleValue As Double

    Public Property Value() As Double
        Get
            Return _angleValue
        End Get
        Set(ByVal Value As Double)
            ' Redisplays only when the value actually changes, so assigning the same angle leaves
            ' the typed text as it is.
            If _angleValue <> Value Then
                _angleValue = Value

                DisplayAngle()
            End If
        End Set
    End Property


    Private _angularConverter As IAngleConverter

    Public Property AngularConvention() As IAngleConverter
        Get
            Return _angularConverter
        End Get
        Set(ByVal Value As IAngleConverter)
            ' A first assignment, or a converter that is not Equals to the current one, replaces
            ' it and reformats the text.
            If (_angularConverter Is Nothing) OrElse Not _angularConverter.Equals(Value) Then
                _angularConverter = Value
                DisplayAngle()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses RoundingProvider when one is set, otherwise the current culture's default Double
    ''' formatting.
    ''' </summary>
    Private Sub SetValue(ByVal ratio As Double)
        If Me.RoundingProvider IsNot Nothing Then
            Me.StromaTextbox.Text = Me.RoundingProvider.RoundToString(ratio)

        Else
            Me.StromaTextbox.Text = ratio.ToString()
        End If
    End Sub


    ''' <summary>
    ''' Chooses the formatter in order of priority: IgnoreAngularConverter first, then a set
    ''' converter, then plain SetValue; the unit label reads deg in every branch.
    ''' </summary>
    Private Sub DisplayAngle()
        If IgnoreAngularConverter Then
            SetValue(_angleValue)
            UnitLabel.Text = "deg"
        ElseIf (_angularConverter IsNot Nothing) Then
            If IsDumpConvention Then
                ' With dump convention on, this cast requires the converter to be an
                ' AngularConverter.
                Dim quad As AngularConverter.QuadrantNumber = CType(_angularConverter, AngularConverter).whichQuadrant(_angleValue)

                If quad = AngularConverter.QuadrantNumber.THIRD OrElse quad = AngularConverter.QuadrantNumber.FOURTH Then
                    ' Rotates the stored angle by half a turn, changing Value itself and not only
                    ' the text: 4 becomes (4 + π) Mod 2π, about 0.858.
                    _angleValue = (_angleValue + 1 * System.Math.PI) Mod (2 * System.Math.PI)
                End If

            End If

            Me.StromaTextbox.Text = _angularConverter.Format(_angleValue, False, Nothing, False)
            UnitLabel.Text = "deg"
        Else
            SetValue(_angleValue)
            UnitLabel.Text = "deg"
        End If
    End Sub




    Private Sub ParseAngle(ByVal angleString As String)
        Dim retVal As Double

        If _angularConverter IsNot Nothing Then
            retVal = _angularConverter.Parse(angleString, False)
            ' Unparsable text yields NaN; redisplaying the current angle puts the last good value
            ' back in the textbox.
            If Double.IsNaN(retVal) Then
                DisplayAngle()
            Else
                ' Wraps into one turn; VB Mod keeps the sign of the dividend, so -7 gives about
                ' -0.717. The text is not reformatted here.
                _angleValue = retVal Mod (2 * System.Math.PI)
            End If


        Else
            Dim angleValue As Double = 0.0
            ' Without a converter, a failed parse leaves both the stored value and the typed text
            ' unchanged.
            If Double.TryParse(angleString, angleValue) Then
                _angleValue = angleValue
            End If
        End If

    End Sub


    Private Sub StromaTextbox_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles StromaTextbox.Resize
        ' Layout follows textbox resizes except while _inSetMode is set.
        If Not _inSetMode Then
            AlignControls()
        End If
    End Sub

    Private Sub StromaTextbox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles StromaTextbox.Validated
        ' Parses a plain number with no wrapping, unlike the converter path in ParseAngle.
        If Me.IgnoreAngularConverter Then
            Dim ret As Double = 0.0

            If Double.TryParse(StromaTextbox.Text, ret) Then
                _angleValue = ret
            End If

        Else
            ParseAngle(StromaTextbox.Text)

        End If

        ' Raises the control's own Validated only after the stored angle is updated, so handlers
        ' and bindings read the new Value.
        Me.OnValidated(e)
    End Sub
End Class
End Namespace
