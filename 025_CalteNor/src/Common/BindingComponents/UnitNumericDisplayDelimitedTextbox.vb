' A user control that pairs a numeric text box holding a delimited list of doubles with a label
' showing the current unit. Values, units, rounding, range checks and the base/target unit mode
' are all stored by NumericTextBox, and the properties here forward to it. Unit changes go through
' UpdateUnits, which updates the text box first and then picks the label text. Layout runs on
' every size change of the control or the text box: the text box sits at the left, and the label
' fills the remaining width.
Imports UUBase.Common.Math.Units

Namespace Common.BindingComponents
<System.ComponentModel.DefaultEvent("Validated")> _
<System.ComponentModel.Designer(GetType(UnitNumericDisplayDelimitedTextboxDesigner))> _
Partial Public Class UnitNumericDisplayDelimitedTextbox
    Implements IUnitDelimitedDisplay


#Region "Private Members"
    ''' <summary>
    ''' Shared by every instance. A value of 0 means not yet computed; SetScalingRatio sets it once,
    ''' to the screen DPI divided by 96.
    ''' </summary>
    Private Shared s_scalingRatio As Single = 0.0F
    ''' <summary>
    ''' Requested text box width in 96-DPI units. The NumericTextBoxWidth setter converts it to
    ''' pixels.
    ''' </summary>
    Private m_numericWidth As Integer = 0
    ''' <summary>
    ''' While true, text box resizes do not re-run the layout.
    ''' </summary>
    Private update_locked As Boolean = False
    Private m_IsEditable As Boolean = True
#End Region


#Region "Custom Methods"

    ''' <summary>
    ''' The base call runs first so Width and Height are current before the layout is recomputed.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)

        MyBase.OnSizeChanged(e)

        ' calculate scaling ratio only once
        SetScalingRatio(Me)
        FormatUserControl()

    End Sub

    ''' <summary>
    ''' Keeps the label following the text box when only the text box changes size, for example when
    ''' NumericTextBoxWidth is set.
    ''' </summary>
    Private Sub UserControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericTextBox.Resize

        'When the TextBox is resized make certain that the UnitLabel is right after it
        If Not update_locked Then FormatUserControl()

    End Sub


    ''' <summary>
    ''' Range checking and rounding live in NumericTextBox; this property and RoundingProvider only
    ''' forward to it.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(DoubleDelimitedMinMaxComparerConverter))> _
    Public Property MinMaxCompare() As DoubleDelimitedMinMaxComparer
        Get
            Return NumericTextBox.MinMaxCompare
        End Get
        Set(ByVal value As DoubleDelimitedMinMaxComparer)
            NumericTextBox.MinMaxCompare = value
        End Set
    End Property

    Public Property RoundingProvider() As UUBase.Common.Math.Rounding
        Get
            Return NumericTextBox.RoundingProvider
        End Get
        Set(ByVal value As UUBase.Common.Math.Rounding)
            NumericTextBox.RoundingProvider = value
        End Set
    End Property

    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
            ' The font is pushed to both children so the number and the unit render alike.
            Me.NumericTextBox.Font = value
            Me.UnitLabel.Font = value
        End Set
    End Property

    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property NumericTextBoxWidth() As Integer
        Get
            Return m_numericWidth
        End Get
        Set(ByVal value As Integer)
            m_numericWidth = value

            'Force redraw
            Dim px_width As Integer

            ' Example: 80 units at 120 DPI (ratio 1.25) give a 100-pixel text box. Until the first
            ' size change sets the ratio it is 0, which gives width 0.
            px_width = CInt(m_numericWidth * UnitNumericDisplayDelimitedTextbox.s_scalingRatio)

            Me.NumericTextBox.Width = px_width
        End Set
    End Property

    Public ReadOnly Property UnitLabelWidth() As Integer
        Get
            Dim mywidth As Integer

            mywidth = CInt(m_numericWidth * UnitNumericDisplayDelimitedTextbox.s_scalingRatio)
            ' Example: width 80 and ratio 1.25 give 100 pixels, which divides back to 80, so a
            ' 200-pixel control returns 120.
            Return Me.Width - CInt(mywidth / UnitNumericDisplayDelimitedTextbox.s_scalingRatio)
        End Get
    End Property

    ''' <summary>
    ''' The default unit and the shown label share storage in UnitLabel.Text, so UpdateUnitLabel
    ''' overwrites this value whenever a converter is set.
    ''' </summary>
    Public Property DefaultUnit() As String
        Get
            Return Me.UnitLabel.Text
        End Get
        Set(ByVal value As String)
            Me.UnitLabel.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Indicates whether the user can enter values into the control or not.")> _
    <System.ComponentModel.DisplayName("Is Editable")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property IsEditable() As Boolean
        Get
            Return m_IsEditable
        End Get
        Set(ByVal value As Boolean)
            m_IsEditable = value
            ' A non-editable control is skipped by tabbing and drawn with the control background
            ' and no border, so it reads like a label.
            If (m_IsEditable) Then
                Me.TabStop = True
                Me.NumericTextBox.ReadOnly = False
                Me.NumericTextBox.BackColor = System.Drawing.SystemColors.Window
            Else
                Me.TabStop = False
                Me.NumericTextBox.ReadOnly = True
                Me.NumericTextBox.BackColor = System.Drawing.SystemColors.Control
            End If

            Me.NumericTextBox.BorderStyle = DirectCast(If(m_IsEditable, System.Windows.Forms.BorderStyle.Fixed3D, System.Windows.Forms.BorderStyle.None), System.Windows.Forms.BorderStyle)

        End Set
    End Property

    <System.ComponentModel.Description("Controls the back color of the textbox used for data entry.")> _
    <System.ComponentModel.DisplayName("Textbox Back Color")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property TextboxBackColor() As System.Drawing.Color
        Get
            Return Me.NumericTextBox.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.NumericTextBox.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Converted Is:
    ''' - Returns List(Of Double)
    ''' </summary>
    ''' <returns>List(Of Double)</returns>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CurrentValue() As System.Collections.Generic.List(Of Double)
        Get
            ' These are the values after unit conversion, as computed by NumericTextBox.
            Return NumericTextBox.ConvertedValues()
        End Get
    End Property

    ''' <summary>
    ''' Rounded Is:
    ''' - Returns List(Of Double)
    ''' </summary>
    ''' <returns>List(Of Double)</returns>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property RoundedValues() As System.Collections.Generic.List(Of Double)
        Get
            ' These are the values after the RoundingProvider is applied.
            Return NumericTextBox.RoundedValues
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CurrentUnit() As String
        Get
            ' Precedence: with no converter, the label text is used; otherwise the base or target
            ' unit, depending on the mode.
            If Units Is Nothing Then
                Return DefaultUnit
            End If
            If (DisplayBaseUnits) Then
                Return Units.BaseUnit
            End If
            Return Units.TargetUnit
        End Get
    End Property

    ''' <summary>
    ''' Positions the NumericTextBox and the UnitLabel.
    ''' </summary>
    Private Sub FormatUserControl()

        ' The control never becomes shorter than its text box.
        If Me.Height < Me.NumericTextBox.Height Then
            'make certain Height tracks the NumericTextBox when it is forced change via Anchor properties
            Me.Height = Me.NumericTextBox.Height
        End If
        Dim borderHeight As Integer = Me.Height - Me.NumericTextBox.Height
        ' Centers the text box vertically. Example: a 24-pixel control and a 20-pixel text box
        ' give Top 2.
        Me.NumericTextBox.Top = borderHeight \ 2

        ' This assumes the text box sits at x = 0. Example: a 200-pixel control with a 100-pixel
        ' text box puts the label at x = 100 with width 100.
        Me.UnitLabel.Location = New System.Drawing.Point(Me.NumericTextBox.Width, 0)
        Me.UnitLabel.Width = Me.Width - Me.NumericTextBox.Width

    End Sub

    Public Property DisplayBaseUnits() As Boolean Implements IUnitDelimitedDisplay.DisplayBaseUnits
        Get
            Return NumericTextBox.DisplayBaseUnits
        End Get
        Set(ByVal Value As Boolean)
            ' The mode is stored by the text box through UpdateUnits, so the getter reads it back
            ' from there.
            UpdateUnits(Value)
        End Set
    End Property

    ''' <summary>
    ''' Units Is:
    ''' - Set with <seealso cref="UUBase.Common.Math.Units.UnitConverter">UnitConverter</seealso>
    ''' - UnitConverter is obtained from UtilitySource for retrieving parameters
    ''' </summary>
    Public Property Units() As UnitConverter Implements IUnitDelimitedDisplay.Units
        Get
            Return NumericTextBox.Units
        End Get
        Set(ByVal Value As UnitConverter)
            'When the control is acutally used as an "exclusion zone" no unit label should be displayed and the control kept small
            If (DisplayBaseUnits OrElse Not Value Is Nothing) Then

                NumericTextBox.Units = Value
                'Label and "Anchoring" support
                UpdateUnits(DisplayBaseUnits)
            Else : Throw New System.Exception("You can not set DisplayBaseUnits to false when setting a null unit.")
            End If
        End Set
    End Property

    Public Property Values() As List(Of Double) Implements IUnitDelimitedDisplay.Values
        Get
            Return NumericTextBox.ValueList
        End Get
        Set(ByVal Value As List(Of Double))
            ' The list is handed to NumericTextBox, which owns the values.
            NumericTextBox.ValueList = Value
        End Set
    End Property

    Public Sub UpdateUnits(ByVal is_baseunit As Boolean) Implements IUnitDelimitedDisplay.UpdateUnits

        ' The text box is updated first because UpdateUnitLabel reads DisplayBaseUnits back from
        ' it.
        NumericTextBox.UpdateUnits(is_baseunit)

        UpdateUnitLabel()

    End Sub

    Private Sub UpdateUnitLabel()

        If Units Is Nothing Then
            Me.UnitLabel.Text = Me.DefaultUnit
        ElseIf Me.DisplayBaseUnits Then
            Me.UnitLabel.Text = Units.BaseUnit
        Else
            Me.UnitLabel.Text = Units.TargetUnit
        End If

    End Sub

    Private Shared Sub SetScalingRatio(ByVal current_usercontrol As UnitNumericDisplayDelimitedTextbox)
        ' The ratio is computed only on the first call, so the DPI seen by the first instance is
        ' used by all instances.
        If s_scalingRatio <= 0 Then
            ' cache current graphics
            Dim usergraphics As System.Drawing.Graphics
            usergraphics = current_usercontrol.CreateGraphics()

            ' Example: a 120 DPI screen gives 1.25, and 96 DPI gives 1.0.
            s_scalingRatio = usergraphics.DpiX / 96.0F

            ' cleanup
            usergraphics.Dispose()
        End If
    End Sub

#End Region

End Class
End Namespace
