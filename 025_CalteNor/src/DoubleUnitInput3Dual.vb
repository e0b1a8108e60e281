' An input control built on DoubleUnitInput3 that shows one of two numbers held in a
' SwappableValue, a default and an alternate, as its BaseValue. The push button flips
' UseAlternateValue. Its setter copies the chosen number into BaseValue, swaps the button image
' and applies the matching read-only flag. Setting DefaultBaseValue or AlternateBaseValue writes
' through to the SwappableValue, and it refreshes BaseValue only when that number is the one in
' use. With no SwappableValue attached, both getters return NaN and both setters do nothing.
Imports System.ComponentModel
Imports UUBase.Common.DataStructures

<LicenseProvider(GetType(a.ca))> _
Public Class DoubleUnitInput3Dual
    Inherits DoubleUnitInput3

    ''' <summary>
    ''' Change tolerance for the value setters: a new value within 1e-11 of the stored one counts as
    ''' unchanged, so 2.0 followed by 2.000000000005 is ignored and raises no notification.
    ''' </summary>
    Private Const MIN_CHANGE As Double = 0.00000000001

#Region "Public properties relating to the data"

#Region "Primary data component: the SwappableValue"

#Region "SwappableValue"
    Public Property SwappableValue As SwappableValue
        Get
            Return _swappableValue
        End Get
        Set(value As SwappableValue)
            ' Assigning an equal SwappableValue is a no-op, but when none is held yet the
            ' assignment always happens and notifies, even for Nothing.
            If _swappableValue IsNot Nothing Then
                If _swappableValue.Equals(value) Then
                    Return
                End If
            End If
            _swappableValue = value
            OnPropertyChanged(c.bs.czy(1620))
        End Set
    End Property

    Private WithEvents _swappableValue As SwappableValue

    Public Const PI_SWAPPABLEVALUE As String = "SwappableValue"
#End Region

#Region "Default Base Value"

    Public Property DefaultBaseValue As Double
        Get
            If _swappableValue Is Nothing Then Return Double.NaN
            Return _swappableValue.DefaultValue
        End Get
        Set(value As Double)
            If _swappableValue IsNot Nothing Then
                If Math.Abs(value - _swappableValue.DefaultValue) > MIN_CHANGE Then
                    _swappableValue.DefaultValue = value
                    ' BaseValue follows the new default only while the default is the active value
                    ' and _settingDefaultValue is False; otherwise only the stored default
                    ' changes.
                    If Me.UseAlternateValue = False AndAlso _settingDefaultValue = False Then
                        Me.BaseValue = _swappableValue.DefaultValue
                    End If
                    OnPropertyChanged(c.bs.czy(1624))
                End If
            End If
        End Set
    End Property

    Public Const PI_DEFAULTBASEVALUE As String = "DefaultBaseValue"
#End Region

#Region "Alternate Base Value"
    Public Property AlternateBaseValue As Double
        Get
            If _swappableValue Is Nothing Then Return Double.NaN
            Return _swappableValue.AlternateValue
        End Get
        Set(value As Double)
            If _swappableValue IsNot Nothing Then
                If Math.Abs(value - _swappableValue.AlternateValue) > MIN_CHANGE Then
                    _swappableValue.AlternateValue = value
                    ' Mirror of the default setter: the displayed value is refreshed only when the
                    ' alternate is the one in use.
                    If Me.UseAlternateValue AndAlso _settingDefaultValue = False Then
                        Me.BaseValue = _swappableValue.AlternateValue
                    End If
                    OnPropertyChanged(c.bs.czy(1628))
                End If
            End If
        End Set
    End Property

    Public Const PI_ALTERNATEBASEVALUE As String = "AlternateBaseValue"
#End Region

#End Region

#Region "Use Alternate Value"

    <DefaultValue(False)>
    Public Property UseAlternateValue As Boolean
        Get
            Return _useAlternateValue
        End Get
        Set(value As Boolean)
            ' The whole setter runs only when c.bs.czw(448) returns True; otherwise the assignment
            ' is dropped without notice.
            If c.bs.czw(448) Then
                'This can still be manually alterer by the user 
                'even when there is no alternate value
                If _useAlternateValue <> value Then
                    _useAlternateValue = value
                    ' The SwappableValue's own flag is kept in step, so it and this control agree
                    ' on which number is active.
                    If _swappableValue IsNot Nothing Then _swappableValue.UseAlternateValue = _useAlternateValue
                    ' The button shows as checked while the default value is in use and unchecked
                    ' while the alternate is.
                    Me.PushButton.Checked = Not Me.UseAlternateValue
                    'First set the base value to blank
                    Me.BaseValue = Double.NaN
                    ' For example, switching to the alternate with AlternateBaseValue 5 moves
                    ' BaseValue from the default to NaN and then to 5, and the alternate image is
                    ' shown.
                    If _useAlternateValue Then
                        Me.BaseValue = Me.AlternateBaseValue
                        Me.PushButtonImage = Me.AlternateValueImage
                    Else
                        Me.BaseValue = Me.DefaultBaseValue

                        Me.PushButtonImage = Me.DefaultValueImage

                    End If
                    'Set the readonly state depending on whether the main value is in use
                    Me.IsInputReadOnly = If(_useAlternateValue, AlternateValueIsReadOnly, DefaultValueIsReadOnly)
                    OnPropertyChanged(c.bs.czy(1632))
                End If
            End If
        End Set
    End Property

    Private _useAlternateValue As Boolean

    Public Const PI_USEALTERNATEVALUE As String = "UseAlternateValue"

    ''' <summary>
    ''' While True, changes to either stored value leave BaseValue alone.
    ''' </summary>
    Private _settingDefaultValue As Boolean

    Public Property AlternateValueIsReadOnly As Boolean

    Public Property DefaultValueIsReadOnly As Boolean

    Public Property DefaultValueImage As Image

    Public Property AlternateValueImage As Image

#End Region

#End Region

    Protected Sub ToggleButtonClick(sender As Object, e As EventArgs) Handles PushButton.Click
        ' Goes through the property setter, so its gate and side effects apply. The control is
        ' still disabled, re-enabled and focused even if the gate rejects the toggle.
        UseAlternateValue = Not UseAlternateValue
        'Disabling the button resets the colors (no perhaps ugly semi-transparent images), so disable then re-enable to get the button to draw properly
        Me.Enabled = False
        Me.Enabled = True
        'The button must be re-enabled before we set the focus, otherwise it won't work.
        Me.Focus()
    End Sub

End Class
