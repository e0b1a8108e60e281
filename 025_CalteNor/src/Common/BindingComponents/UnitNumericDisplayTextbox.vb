' Wraps a numeric text box and a unit label in one control that shows a value stored in base
' units, either as is or converted through a UnitConverter to a target unit. Unit, rounding,
' comparer and font settings are passed on to the inner text box. After each change the label text
' is recomputed from the same rule (default unit, base unit or target unit). Layout depends on a
' DPI factor shared by every instance and measured lazily on the first size change.
Imports System.ComponentModel
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Math
Imports CalteNor.Common.Math.Units
Imports UUBase.Common
Imports UUBase.Common.Math.Units

Namespace Common.BindingComponents
<ComponentModel.Designer(GetType(UnitNumericDisplayTextboxDesigner))> _
<System.ComponentModel.DefaultEvent("Validated")> _
<System.ComponentModel.LicenseProvider(GetType(UnitNumericDisplayTextboxLicenseProvider))> _
Partial Public Class UnitNumericDisplayTextbox
  Implements IUnitDisplay
  ''' <summary>
  ''' Runs once for the type before its first use; license validation throws if it fails. Zeroing
  ''' the factor makes the first size change measure it.
  ''' </summary>
  Shared Sub New()
    Dim t = GetType(UnitNumericDisplayTextbox)

    LicenseManager.Validate(t)
    DPI_MULTIPLIER = 0.0
  End Sub

  Private Shared DPI_MULTIPLIER As Single

  Private resizing As Boolean
  Private is_editable As Boolean

  Public Event RoundedValueChanged(ByVal sender As Object, ByVal e As EventArgs)

  ''' <summary>
  ''' Measures DPI only while the shared factor is unset, so the first instance sized sets it for
  ''' all instances. For example, DpiX 144 gives 144 / 96 = 1.5.
  ''' </summary>
  Private Shared Sub UpdateDpi(ByVal instance As UnitNumericDisplayTextbox)
    If (DPI_MULTIPLIER <= 0) Then
      Dim g = instance.CreateGraphics()
      DPI_MULTIPLIER = g.DpiX / 96.0F

      g.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' The DPI factor has to be known before layout, because the width properties scale by it.
  ''' </summary>
  Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
    MyBase.OnSizeChanged(e)
    UpdateDpi(Me)
    UpdateDimensions()

  End Sub

  Private Sub OnResize(ByVal e As Object, ByVal ep As EventArgs) Handles NumericTextBox.Resize
    If Not Resizing Then
      UpdateDimensions()

    End If
  End Sub

  <ComponentModel.TypeConverter(GetType(DoubleMinMaxComparerConverter))> _
  Public Property MinMaxCompare() As DoubleMinMaxComparer
    Get
      Return NumericTextBox.MinMaxCompare
    End Get
    Set(ByVal value As DoubleMinMaxComparer)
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

  ''' <summary>
  ''' Setting the font also passes it to both child controls, so the text box and the label render
  ''' the same.
  ''' </summary>
  Public Overrides Property Font() As System.Drawing.Font
    Get
      Return MyBase.Font
    End Get
    Set(ByVal value As System.Drawing.Font)
      MyBase.Font = value

      NumericTextBox.Font = value

      UnitLabel.Font = value

    End Set

  End Property

  Private m_NumericTextBoxWidth As Integer
  <RefreshProperties(RefreshProperties.All)> _
   Public Property NumericTextBoxWidth() As Integer
    Get
      Return Me.m_NumericTextBoxWidth
    End Get
    Set(ByVal Value As Integer)
      Me.m_NumericTextBoxWidth = Value

      ' The stored width is in 96-DPI units and is scaled to device pixels here, e.g. 100 at
      ' factor 1.25 becomes 125.
      Dim client_width = CInt(Me.m_NumericTextBoxWidth * DPI_MULTIPLIER)

      NumericTextBox.Width = client_width
    End Set
  End Property
  Public ReadOnly Property UnitLabelWidth() As Integer
    Get
      Dim client_width = CInt(m_NumericTextBoxWidth * DPI_MULTIPLIER)
      ' Scaling and then dividing back gives roughly Width minus the stored width, give or take
      ' rounding: 100 → 125 → 100.
      Return Me.Width - CInt(client_width / DPI_MULTIPLIER)
    End Get
  End Property

  Public Property DefaultUnit() As String
    Get
      Return UnitLabel.Text
    End Get
    Set(ByVal Value As String)
      UnitLabel.Text = Value
    End Set

  End Property

  <RefreshProperties(RefreshProperties.All)> _
      <ComponentModel.DisplayName("Is Editable")> _
  <ComponentModel.Description("Indicates whether the user can enter values into the control or not.")> _
  Public Property IsEditable() As Boolean
    Get
      Return Me.is_editable
    End Get
    Set(ByVal Value As Boolean)
      Me.is_editable = Value

      ' Read-only mode also drops the tab stop, border and window colour, so the value reads like
      ' plain text.
      If Me.is_editable Then
        Me.TabStop = True
        Me.NumericTextBox.ReadOnly = False
        Me.NumericTextBox.BackColor = SystemColors.Window
        Me.NumericTextBox.BorderStyle = BorderStyle.Fixed3D
      Else
        Me.TabStop = False
        Me.NumericTextBox.ReadOnly = True
        Me.NumericTextBox.BackColor = SystemColors.Control
        Me.NumericTextBox.BorderStyle = BorderStyle.None
      End If
    End Set
  End Property

  <RefreshProperties(RefreshProperties.All)> _
  <ComponentModel.DisplayName("Textbox Back Color")> _
   <ComponentModel.Description("Controls the back color of the textbox used for data entry.")>  Public Property TextboxBackColor() As System.Drawing.Color
    Get
      Return NumericTextBox.BackColor
    End Get
    Set(ByVal value As System.Drawing.Color)
      NumericTextBox.BackColor = value
    End Set
  End Property

  <ComponentModel.Browsable(False)> _
     Public ReadOnly Property CurrentValue() As Double
    Get
      ' The inner value is in base units. It is converted, and rounded when a provider is set,
      ' only when a target unit is shown. In base-unit display it is returned unrounded.
      Dim val = NumericTextBox.Value

      If Not DisplayBaseUnits Then

        If Units IsNot Nothing Then

          If Me.RoundingProvider Is Nothing Then
            val = Units.ConvertFromBase(val)
          Else
            val = Me.RoundingProvider.Round(Units.ConvertFromBase(val))
          End If
        End If

      End If

      Return val
    End Get
  End Property

  <ComponentModel.Browsable(False)> _
   Public ReadOnly Property CurrentUnit() As String
    Get
      ' Follows the same precedence as UpdateUnit, so the reported unit always matches the label.
      If Units Is Nothing Then
        Return Me.DefaultUnit
      End If

      If Not DisplayBaseUnits Then
        Return Units.TargetUnit
      End If

      Return Units.BaseUnit

    End Get
  End Property

  Public Property TextboxEnabled() As Boolean
    Get
      Return NumericTextBox.Enabled
    End Get
    Set(ByVal value As Boolean)
      NumericTextBox.Enabled = value
    End Set

  End Property

  Private Sub UpdateDimensions()
    ' The control never gets shorter than the text box. The box is then centred with integer
    ' division, e.g. height 30 and box 20 give Top 5.
    If Me.Height < Me.NumericTextBox.Height Then
      Me.Height = Me.NumericTextBox.Height
    End If

    Me.NumericTextBox.Top = (Me.Height - Me.NumericTextBox.Height) \ 2

    ' The label starts at the text box's right edge and fills the remaining width.
    UnitLabel.Location = New Point(Me.NumericTextBox.Width, 0)
    UnitLabel.Width = Me.Width - Me.NumericTextBox.Width
  End Sub

  Public Property DisplayBaseUnits() As Boolean Implements IUnitDisplay.DisplayBaseUnits
    Get
      Return Me.NumericTextBox.DisplayBaseUnits
    End Get
    Set(ByVal value As Boolean)
      ' The mode is stored in the text box, which is why the getter reads it back from there. The
      ' label is refreshed afterwards.
      Me.NumericTextBox.UpdateUnits(value)
      UpdateUnit()
    End Set
  End Property

  Public Property Units() As UnitConverter Implements IUnitDisplay.Units
    Get
      Return NumericTextBox.Units
    End Get
    Set(ByVal Value As UnitConverter)
      ' A null converter is accepted only while DisplayBaseUnits is True; otherwise this
      ' throws.
      If Value Is Nothing Then
        If Not DisplayBaseUnits Then
          Throw New Exception("Units cannot be nothing except when displaying base units")
        End If
      End If

      Me.NumericTextBox.Units = Value

      ' Reapplies the current display mode so the text box picks up the new converter before the
      ' label is refreshed.
      Me.NumericTextBox.UpdateUnits(Me.DisplayBaseUnits)
      UpdateUnit()

    End Set
  End Property

  Public Property Value() As Double Implements IUnitDisplay.Value
    Get
      Return NumericTextBox.Value
    End Get
    Set(ByVal Value As Double)
      NumericTextBox.Value = Value

    End Set
  End Property
  ''' <summary>
  ''' Lets callers switch the display mode and keeps the label in sync, the same as the property
  ''' setter.
  ''' </summary>
  Public Overloads Sub UpdateUnits(ByVal is_baseunit As Boolean) Implements IUnitDisplay.UpdateUnits
    NumericTextBox.UpdateUnits(is_baseunit)
    UpdateUnit()
  End Sub

  ''' <summary>
  ''' A missing converter falls back to the designer-set default unit; otherwise the base or target
  ''' unit is shown according to the mode.
  ''' </summary>
  Private Sub UpdateUnit()
    If Me.Units Is Nothing Then
      UnitLabel.Text = Me.DefaultUnit
    ElseIf DisplayBaseUnits Then
      UnitLabel.Text = Units.BaseUnit
    Else
      UnitLabel.Text = Units.TargetUnit
    End If
  End Sub

  ''' <summary>
  ''' Returns a base-unit value that matches what the display would show after rounding. The value
  ''' goes to the target unit, is rounded there and comes back. For example, if ConvertFromBase
  ''' multiplies by 1000 and rounding is to integers, 0.0012345 → 1.2345 → 1 → 0.001. With base
  ''' display or no converter, rounding happens directly in base units.
  ''' </summary>
  Public Function CalculateRoundedConvertedValue(ByVal baseUnitsValue As Double) As Double
    If (Me.DisplayBaseUnits OrElse Me.Units Is Nothing) Then
      If Me.RoundingProvider Is Nothing Then
        Return baseUnitsValue
      End If

      Return Me.RoundingProvider.Round(baseUnitsValue)
    End If

    Dim curr_unit_value = Me.Units.ConvertFromBase(baseUnitsValue)

    If Me.RoundingProvider Is Nothing Then
      Return Me.Units.ConvertToBase(curr_unit_value)
    End If

    Dim rounded As Double = Me.RoundingProvider.Round(curr_unit_value)

    Return Me.Units.ConvertToBase(rounded)
  End Function

  ''' <summary>
  ''' Re-raises the event with the original sender and arguments.
  ''' </summary>
  Private Sub RoundedValueChangeFired(ByVal sender As Object, ByVal e As System.EventArgs)
    RaiseEvent RoundedValueChanged(sender, e)

  End Sub

End Class
End Namespace
