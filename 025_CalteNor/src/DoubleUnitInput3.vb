' A WinForms input box for one double quantity, stored in base units in BaseValue and shown in the
' unit the converter selects. Typed text is filtered key by key and committed only in
' OnValidating, and only when the text differs from what it held at focus. It is parsed, converted
' to base, checked by the preventative delegate, then clamped between MinBaseValue and
' MaxBaseValue. The BaseValue setter derives DisplayValue, runs the endorsement delegate to set
' DisplayState, and raises change notices. A unit picked from the dropdown goes through
' DisplayUnit, which sets a flag so the next validation does not commit the reformatted text.
Imports DevComponents.DotNetBar
Imports CalteNor.DoubleUnitInput3
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase.Common.Math.DoubleHelper
Imports UUBase.Common.Math.Units
Imports UUBase.Common.String.Message
Imports UUBase.Common.String.Message.MessageType
Imports UUBase.Extensions


''' <summary>
''' A control that allows freely input values for a quantity expressed as a double
''' </summary>
''' <remarks></remarks>
<LicenseProvider(GetType(MyLicenseProvider))> _
Partial Public Class DoubleUnitInput3
    Inherits UserControl
    Implements INotifyPropertyChanged, IDisplayDecimalsWithUnits, IProdiveUnitSelection, IDisplayErrorHighlight, IProvideEndorsement, IProvidePreventativeEndorsement, IDefineOneDefaultUnit

    ''' <summary>
    ''' Runs once for the type, before its first use, so every instance is licence-checked.
    ''' LicenseManager.Validate throws a LicenseException when no valid licence is granted, and
    ''' construction then fails.
    ''' </summary>
    Shared Sub New()
        ' The license check is made against this type, so it applies to every instance of the
        ' control.
        LicenseManager.Validate(GetType(DoubleUnitInput3))
    End Sub

    ''' <summary>
    ''' SetDisplayFormat touches the text box, the units label and the warning picture, so it must
    ''' run after InitializeComponent has created them. It builds the first format string and writes
    ''' the initial text.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetDisplayFormat()

    End Sub

    ''' <summary>
    ''' Every notice from this control passes through OnPropertyChanged, using the PI_ constants as
    ''' property names.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so code outside the control can raise a notice under any name; nothing checks the
    ''' name against a real property.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Raised by SetDisplayFormat before DisplayFormat is reassigned, so a handler that reads
    ''' DisplayFormat still sees the previous format string.
    ''' </summary>
    Public Event DisplayFormatChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region "BaseValue"

    ' NOTE: The base value is always in SI units

    Public Const PI_BASE_VALUE As String = "BaseValue"
    ''' <summary>
    ''' Always holds a value already clamped to the current MinBaseValue and MaxBaseValue, except
    ''' for NaN, which Math.Min and Math.Max pass through unchanged.
    ''' </summary>
    Private _baseValue As Double
    ''' <summary>
    ''' Tolerance of 1e-12 shared by every DoubleEquals check in this control, so changes smaller
    ''' than this are ignored as no change.
    ''' </summary>
    Private Const DBL_CONVERTER_ERROR As Double = 0.000000000001
    ''' <summary>
    ''' SI base value of input
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0.0#)> _
    Public Overridable Property BaseValue() As Double
        Get
            ' No conversion here; DisplayValue holds the same quantity in the current display
            ' unit.
            Return _baseValue
        End Get
        Set(ByVal value As Double)
            ' The incoming value is compared before clamping. A value that differs here but clamps
            ' to the stored value still re-raises every notice below.
            If DoubleEquals(_baseValue, value, DBL_CONVERTER_ERROR) Then
                Exit Property
            End If

            'Min
            _baseValue = Math.Max(Math.Min(value, MaxBaseValue), MinBaseValue)
            ' Clamping gives, with Min 0 and Max 10: 12 becomes 10 and -3 becomes 0. If Min
            ' exceeds Max, Min wins: Min 5, Max 3, value 4 gives Min(4,3)=3, then Max(3,5)=5.
            ' Without a converter the display value equals the base value.
            Dim tempDisplayValue As Double = If(_unitConverter IsNot Nothing, _unitConverter.ConvertFromBase(_baseValue), _baseValue)
            ' Skipping the assignment when nothing changed avoids rewriting the text box and
            ' re-raising DisplayValue notices.
            If Not DoubleEquals(DisplayValue, tempDisplayValue, DBL_CONVERTER_ERROR) Then
                DisplayValue = tempDisplayValue
            End If
            ' The endorsement delegate is re-run on every accepted change, so DisplayState and the
            ' warning tooltip follow the new value.
            UpdateEndorsement()
            OnPropertyChanged(PI_BASE_VALUE)
            ' Value is an alias of BaseValue, so both names are notified together; the two events
            ' below follow for listeners that use events instead of PropertyChanged.
            OnPropertyChanged(PI_VALUE)
            RaiseEvent BaseValueChanged(Me, EventArgs.Empty)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)

        End Set
    End Property

    ''' <summary>
    ''' Raised with PropertyChanged when the base value changes: a binding that listens for a
    ''' property's own change event (Mono's) writes the value back through them.
    ''' </summary>
    Public Event BaseValueChanged As EventHandler
    ''' <summary>
    ''' Raised together with BaseValueChanged for every accepted base value change, never on its
    ''' own.
    ''' </summary>
    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' Matches the alias property below so bindings on Value refresh when the base value changes.
    ''' </summary>
    Public Const PI_VALUE As String = "Value"
    ''' <summary>
    ''' The base value under the name the views bind to.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Value() As Double
        Get
            ' Reads and writes go straight through BaseValue, with the same clamping and notices.
            Return BaseValue
        End Get
        Set(ByVal value As Double)
            BaseValue = value
        End Set
    End Property

#End Region

#Region "DisplayValue"

    ' NOTE: The display value is always consistent with the current displayed unit
    Public Const PI_DISPLAY_VALUE As String = "DisplayValue"
    ''' <summary>
    ''' Changed only through the DisplayValue setter, or read directly by ClearTextOfInput,
    ''' LoadTextboxSetting and OnValidating.
    ''' </summary>
    Private _displayValue As Double
    ''' <summary>
    ''' Value according to current unit representation
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0.0#)> _
    Public Property DisplayValue() As Double
        Get
            Return _displayValue
        End Get
        Set(ByVal value As Double)
            ' Within 1e-12 of the current value, the text box is left untouched and no notice is
            ' raised.
            If DoubleEquals(value, _displayValue, DBL_CONVERTER_ERROR) Then
                Exit Property
            End If

            _displayValue = value

            ' The text is rewritten with DisplayFormat and blanked by the NaN, zero and infinity
            ' display rules. Recoloring follows because the highlight depends on whether the text
            ' is shown empty.
            LoadTextboxSetting()
            UpdateTextboxBackColor()
            OnPropertyChanged(PI_DISPLAY_VALUE)
        End Set
    End Property
#End Region

#Region "MinBaseValue"

    Public Const PI_MIN_BASE_VALUE As String = "MinBaseValue"
    ''' <summary>
    ''' Negative infinity means no lower clamp until a limit is assigned.
    ''' </summary>
    Private _minBaseValue As Double = Double.NegativeInfinity
    ''' <summary>
    ''' Minimum base value
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(Double.NegativeInfinity)> _
    Public Property MinBaseValue() As Double
        Get
            Return _minBaseValue
        End Get
        Set(ByVal value As Double)
            If Not DoubleEquals(value, _minBaseValue, DBL_CONVERTER_ERROR) Then
                _minBaseValue = value
                ' Re-assigning BaseValue runs the full setter, so the stored value is clamped
                ' against both limits and all change notices fire if it moved. Example: base 2
                ' with a new minimum of 5 becomes 5.
                BaseValue = Math.Max(_minBaseValue, BaseValue)
                OnPropertyChanged(PI_MIN_BASE_VALUE)
            End If
        End Set

    End Property

#End Region

#Region "MaxBaseValue"

    Public Const PI_MAX_BASE_VALUE As String = "MaxBaseValue"
    Private _maxBaseValue As Double = Double.PositiveInfinity
    ''' <summary>
    ''' Maximum base value
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(Double.PositiveInfinity)> _
    Public Property MaxBaseValue() As Double
        Get
            Return _maxBaseValue
        End Get
        Set(ByVal value As Double)
            If Not DoubleEquals(value, _maxBaseValue, DBL_CONVERTER_ERROR) Then
                _maxBaseValue = value
                ' Same as the minimum: a base value of 12 with a new maximum of 10 is pushed down
                ' to 10 through the BaseValue setter.
                BaseValue = Math.Min(_maxBaseValue, BaseValue)
                OnPropertyChanged(PI_MAX_BASE_VALUE)
            End If
        End Set
    End Property

#End Region

#Region "DisplayState"
    ''' <summary>
    ''' What an emptied textbox commits on validating: NaN, 0, the current display value, or
    ''' negative infinity. The designers also write these states under the other names below.
    ''' </summary>
    Public Enum EmptyStateValue
        ''' <summary>
        ''' Several designer names below share numeric values with these four, so a Select Case on
        ''' the value treats each alias exactly like its target. LeaveEmpty behaves as NaN, Cancel
        ''' behaves as PreviousValue.
        ''' </summary>
        [NaN]
        Zero
        PreviousValue
        NegativeInfinity
        ''' <summary>
        ''' Aliases carry no distinct behaviour of their own: the enum holds only four distinct
        ''' values.
        ''' </summary>
        LeaveEmpty = [NaN]
        DisplayAsEmptyOnly = [NaN]
        Transparent = [NaN]
        SetToZero = Zero
        AskUserTheState = Zero
        ReturnPreviousValid = PreviousValue
        Cancel = PreviousValue
        avoid_empty_state = PreviousValue
        StoredValueThenCalculatedValue = PreviousValue
        SetToFirstAppropriateUnit = PreviousValue
    End Enum
    Public Const PI_INPUT_BOX_STATE As String = "InputBoxState"
    ''' <summary>
    ''' Starts at the enum's zero value; the setter below is the only writer apart from the delegate
    ''' setters.
    ''' </summary>
    Private _inputBoxState As IDisplayErrorHighlight.State
    ''' <summary>
    ''' State of the input-box
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0)> _
    Public Property DisplayState() As IDisplayErrorHighlight.State Implements IDisplayErrorHighlight.DisplayState
        Get
            Return _inputBoxState
        End Get
        Set(ByVal value As IDisplayErrorHighlight.State)
            ' Only a real change recolors and notifies, so UpdateEndorsement can assign the same
            ' state repeatedly without cost.
            If _inputBoxState <> value Then
                _inputBoxState = value
                UpdateTextboxBackColor()
                OnPropertyChanged(PI_INPUT_BOX_STATE)
            End If
        End Set
    End Property

#End Region

#Region "InputBoxText"

    Public Const PI_INPUT_BOX_MESSAGE As String = "InputBoxMessage"
    ''' <summary>
    ''' Stored and announced only; this class never puts the message into a tooltip itself.
    ''' </summary>
    Private _InputBoxMessage As String
    ''' <summary>
    ''' Text displayed in the popup of the input-control if an unknown 
    ''' tooltip is set for the textbox
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property InputBoxMessage() As String
        Get
            Return _InputBoxMessage
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_InputBoxMessage, value) Then
                _InputBoxMessage = value
                ' Recoloring is triggered even though the color logic here does not read the
                ' message.
                UpdateTextboxBackColor()
                OnPropertyChanged(PI_INPUT_BOX_MESSAGE)
            End If
        End Set
    End Property

#End Region

#Region "InitialValue"

    ''' <summary>
    ''' NaN as the default means a control that is never given an initial value starts with
    ''' BaseValue compared against NaN.
    ''' </summary>
    Public Const DEFAULT_INITIAL_VALUE As Double = Double.NaN
    Public Const PI_INITIAL_VALUE As String = "InitialValue"
    ''' <summary>
    ''' Protected so derived controls can read or set the reference value without the setter
    ''' overwriting BaseValue.
    ''' </summary>
    Protected _initialValue As Double = DEFAULT_INITIAL_VALUE
    ''' <summary>
    ''' Sets the initial value of the control, the control is valid
    ''' if the value is not changed by the user
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(DEFAULT_INITIAL_VALUE)> _
    Public Property InitialValue() As Double
        Get
            Return _initialValue
        End Get
        Set(ByVal value As Double)
            ' Changes under 0.00001 are ignored. Otherwise the new initial value is also pushed
            ' into BaseValue, so the control starts unchanged against it.
            If Not value.EffectivelyEquals(_initialValue, 0.00001) Then
                _initialValue = value
                ' Goes through clamping, so with a minimum of 0 an initial value of -1 is stored
                ' as -1 but BaseValue becomes 0, and isValueChanged then reports a change.
                BaseValue = _initialValue
                OnPropertyChanged(PI_INITIAL_VALUE)
            End If
        End Set
    End Property

#End Region

#Region "InitialValueHighlight"

    ''' <summary>
    ''' The notice name keeps the same spelling as the IntialValueHighlight property so bindings to
    ''' that property match.
    ''' </summary>
    Public Const PI_INITIAL_VALUE_HIGHLIGHT As String = "IntialValueHighlight"
    Private _InitialValueHighlight As Boolean = False
    <DefaultValue(False)> _
    Public Property IntialValueHighlight() As Boolean
        Get
            Return _InitialValueHighlight
        End Get
        Set(ByVal value As Boolean)
            If _InitialValueHighlight <> value Then
                _InitialValueHighlight = value
                OnPropertyChanged(PI_INITIAL_VALUE_HIGHLIGHT)
            End If
        End Set
    End Property


#End Region

#Region "isValueChanged"

    Public Const PI_IS_VALUE_CHANGED As String = "isValueChanged"
    ''' <summary>
    ''' Written only by UpdateTextboxBackColor, which compares BaseValue with the initial value on
    ''' each recolor.
    ''' </summary>
    Private _ValueChanged As Boolean
    ''' <summary>
    ''' Returns true if the value stored in this user control
    ''' is different from the initial value
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property isValueChanged() As Boolean
        Get
            ' Reflects the last recolor: UpdateTextboxBackColor returns early while read-only, so
            ' the flag is only recomputed while the box is editable.
            Return _ValueChanged
        End Get
        Private Set(ByVal value As Boolean)
            If _ValueChanged <> value Then
                _ValueChanged = value
                OnPropertyChanged(PI_IS_VALUE_CHANGED)
            End If
        End Set
    End Property

#End Region

#Region "IsInputReadOnly"

    Public Const PI_IS_INPUT_READ_ONLY As String = "IsInputReadOnly"
    ''' <summary>
    ''' Inidicates whether or not the input text box is read only
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property IsInputReadOnly() As Boolean
        Get
            ' No backing field; the text box itself holds the read-only state.
            Return input_textbox.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' No equality check and no notice; every assignment refreshes the box and recolors it,
            ' read-only boxes taking the gray background.
            input_textbox.ReadOnly = value
            input_textbox.Refresh()
            UpdateTextboxBackColor()
        End Set
    End Property

#End Region

#Region "DimTextWhenReadOnly"

    Public Const PI_DIM_TEXT_WHEN_READ_ONLY As String = "DimTextWhenReadOnly"
    ''' <summary>
    ''' Stored and announced only; nothing in this class reads it when painting.
    ''' </summary>
    Private _dimTextWhenReadOnly As Boolean = True
    ''' <summary>
    ''' If set to true the color of the text in read only mode is dimmed
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(True)> _
    Public Property DimTextWhenReadOnly() As Boolean
        Get
            Return _dimTextWhenReadOnly
        End Get
        Set(ByVal value As Boolean)
            _dimTextWhenReadOnly = value
            OnPropertyChanged(PI_DIM_TEXT_WHEN_READ_ONLY)
        End Set
    End Property

#End Region

#Region "HideTextWhenDisabled"

    Public Const PI_HIDE_TEXT_WHEN_DISABLED As String = "HideTextWhenDisabled"
    ''' <summary>
    ''' Read by LoadTextboxSetting, which blanks the text whenever the control is disabled and this
    ''' is set.
    ''' </summary>
    Private _hideTextWhenDisabled As Boolean = False
    <DefaultValue(False)> _
    Public Property HideTextWhenDisabled() As Boolean
        Get
            Return _hideTextWhenDisabled
        End Get
        Set(ByVal value As Boolean)
            _hideTextWhenDisabled = value
            OnPropertyChanged(PI_HIDE_TEXT_WHEN_DISABLED)
        End Set
    End Property


#End Region

#Region "ShowRequiredInputHighlight"

    Public Const PI_SHOW_REQUIRED_INPUT_HIGHLIGHT As String = "ShowRequiredInputHighlight"
    ''' <summary>
    ''' Combined with the empty-display rule and IntialValueHighlight in UpdateTextboxBackColor to
    ''' choose the highlight background.
    ''' </summary>
    Private _showRequiredInputHighlight As Boolean
    ''' <summary>
    ''' Pain the input box in yellow and make it editable if it doesn't contain
    ''' a value yet
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    Public Property ShowRequiredInputHighlight() As Boolean
        Get
            Return _showRequiredInputHighlight
        End Get
        Set(ByVal value As Boolean)
            If _showRequiredInputHighlight <> value Then
                _showRequiredInputHighlight = value
                UpdateTextboxBackColor()
                OnPropertyChanged(PI_SHOW_REQUIRED_INPUT_HIGHLIGHT)
            End If
        End Set
    End Property

#End Region
#Region "RequiredInputHighlightColor"
    ''' <summary>
    ''' A fixed color returned on every read, used as the background when the required-input
    ''' highlight applies.
    ''' </summary>
    Public ReadOnly Property RequiredInputHighlightColor() As Color
        Get
            Return Color.FromArgb(255, 251, 237)
        End Get
    End Property
#End Region

#Region "WhenUserEntersEmptyValue"
    ''' <summary>
    ''' Chooses the fallback OnValidating commits when the text box is empty.
    ''' </summary>
    Dim _whenUserEntersEmptyValue As EmptyStateValue
    <DefaultValue(EmptyStateValue.NaN)> _
    Public Property WhenUserEntersEmptyValue() As EmptyStateValue
        Get
            Return _whenUserEntersEmptyValue
        End Get
        Set(ByVal value As EmptyStateValue)
            If _whenUserEntersEmptyValue <> value Then
                _whenUserEntersEmptyValue = value
                ' The text box is rewritten from the current display value, so a half-typed entry
                ' is discarded when this option changes.
                ClearTextOfInput()
            End If

        End Set
    End Property
#End Region

    Public Const PI_IS_NAN_DISPLAYED As String = "isNaNDisplayed"
    ''' <summary>
    ''' With this false, ClearTextOfInput shows NaN as an empty box, and UpdateTextboxBackColor
    ''' counts that as awaiting input.
    ''' </summary>
    Private _IsNanDisplayed As Boolean = True
    <DefaultValue(True)> _
    Public Property isNaNDisplayed() As Boolean
        Get
            Return _IsNanDisplayed
        End Get
        Set(ByVal value As Boolean)
            If _IsNanDisplayed <> value Then
                _IsNanDisplayed = value
                OnPropertyChanged(PI_IS_NAN_DISPLAYED)
            End If
        End Set
    End Property

    Public Const PI_IS_ZERO_DISPLAYED As String = "isZeroDisplayed"
    Private _IsZeroDisplayed As Boolean = True
    <DefaultValue(True)> _
    Public Property isZeroDisplayed() As Boolean
        Get
            Return _IsZeroDisplayed
        End Get
        Set(ByVal value As Boolean)
            If _IsZeroDisplayed <> value Then
                _IsZeroDisplayed = value
                OnPropertyChanged(PI_IS_ZERO_DISPLAYED)
            End If
        End Set
    End Property
    Public Const PI_IS_INFINITY_DISPLAYED As String = "isInfinityDisplayed"
    Private _IsInfinityDisplayed As Boolean = True
    <DefaultValue(True)> _
    Public Property isInfinityDisplayed() As Boolean
        Get
            Return _IsInfinityDisplayed
        End Get
        Set(ByVal value As Boolean)
            If _IsInfinityDisplayed <> value Then
                _IsInfinityDisplayed = value
                OnPropertyChanged(PI_IS_INFINITY_DISPLAYED)
            End If
        End Set
    End Property

    Public Const PI_PUSH_BUTTON_VISIBLE As String = "ShowPushButton"
    ''' <summary>
    ''' Backing flag for ShowPushButton; the button's own Visible state is set from it.
    ''' </summary>
    Private m_bShowPushButton As Boolean = False
    ''' <summary>
    ''' Determines whether a push button is shown or not
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    Public Overridable Property ShowPushButton() As Boolean
        Get
            Return m_bShowPushButton
        End Get
        Set(ByVal value As Boolean)
            m_bShowPushButton = value
            ' Showing the button also reserves the left strip in LeaveSuitableSpace, even when
            ' LeaveSpaceForPushButton is false.
            PushButton.Visible = m_bShowPushButton
            LeaveSuitableSpace()
            OnPropertyChanged(PI_PUSH_BUTTON_VISIBLE)
        End Set
    End Property

    <DefaultValue(False)> _
    Public Overridable Property PushButtonEnabled() As Boolean
        Get
            Return PushButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            PushButton.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' True by default, so the input panel is offset by 30 pixels even while the push button is
    ''' hidden.
    ''' </summary>
    Dim m_bLeaveSpaceForPushButton As Boolean = True
    <DefaultValue(True)> _
    Public Property LeaveSpaceForPushButton() As Boolean
        Get
            Return m_bLeaveSpaceForPushButton
        End Get
        Set(ByVal value As Boolean)
            m_bLeaveSpaceForPushButton = value
            LeaveSuitableSpace()
        End Set
    End Property

    Public Const PI_PUSH_BUTTON_CHECKED As String = "PushButtonChecked"

#Region "PushButtonImage"

    ''' <summary>
    ''' Reads and writes pass straight to the button, so no change notice is raised.
    ''' </summary>
    Public Property PushButtonImage() As Image
        Get
            Return Me.PushButton.Image
        End Get
        Set(ByVal value As Image)
            Me.PushButton.Image = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Delegates to the button's Checked state; PI_PUSH_BUTTON_CHECKED is defined but no notice is
    ''' raised here.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property PushButtonChecked() As Boolean
        Get
            Return Me.PushButton.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.PushButton.Checked = value
        End Set
    End Property

    <DefaultValue("")> _
    Public Property PushButtonTooltip() As String
        Get
            Return Me.PushButton.Tooltip
        End Get
        Set(ByVal value As String)
            Me.PushButton.Tooltip = value
        End Set
    End Property

#Region "UnitConverter"

    ''' <summary>
    ''' The converter owned by this control. Its TargetIndex is the current display unit; the public
    ''' getter hands out clones so callers cannot change it behind the control's back.
    ''' </summary>
    Private _unitConverter As UnitConverter

    Public Const PI_UNIT_CONVERTER As String = "UnitConverter"
    ''' <summary>
    ''' Sets the permissible units and the base unit if set
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property UnitConverter() As UnitConverter Implements IDisplayDecimalsWithUnits.UnitConverter
        Get
            If _unitConverter IsNot Nothing Then
                ' A clone is returned, so changing TargetIndex on the result does not alter the
                ' displayed unit; use DisplayUnit for that.
                Return _unitConverter.Clone()
            End If

            Return Nothing
        End Get
        Set(ByVal value As UnitConverter)

            ' Object.Equals decides equality, so assigning an equal converter does nothing, not
            ' even a notice.
            If Object.Equals(value, _unitConverter) Then
                Exit Property
            End If

            _unitConverter = value
            If _unitConverter IsNot Nothing Then
                ' The converter is stored as given, not cloned, so later changes to the caller's
                ' object also reach this control.
                Dim newDisplayValue As Double = _unitConverter.ConvertFromBase(_baseValue)
                If Not DoubleEquals(DisplayValue, newDisplayValue, DBL_CONVERTER_ERROR) Then
                    DisplayValue = newDisplayValue
                End If
                ' The dropdown follows the selector flag here, not the Enabled state that
                ' OnEnabledChanged also checks.
                DropDownButton.Visible = m_UnitSelectionEnabled
                SetDisplayFormat()
                PopulateUnitSelector()
            End If
            ' Assigning Nothing only stores it and notifies; the display value, dropdown and
            ' selector stay as they were.
            OnPropertyChanged(PI_UNIT_CONVERTER)
        End Set
    End Property


#End Region

#Region "DisplayUnit"

    Public Const PI_DISPLAY_UNIT As String = "DisplayUnit"
    ''' <summary>
    ''' The index of the currently selected unit
    ''' </summary>
    ''' <value></value>
    ''' <remarks>Applicable only if a unit converter and a unit selection control are available</remarks>
    <DefaultValue(0)> _
    Public Property DisplayUnit() As Integer Implements IDisplayDecimalsWithUnits.DisplayUnit
        Get
            ' Without a converter every unit index reads as 0, and the setter ignores assignments.
            If _unitConverter Is Nothing Then
                Return 0
            End If
            Return _unitConverter.TargetIndex
        End Get
        Set(ByVal value As Integer)

            If _unitConverter IsNot Nothing Then
                ' Only a real index change rewrites TargetIndex on the owned converter and
                ' recomputes the display value from the unchanged base value.
                If _unitConverter.TargetIndex <> value Then
                    'Changing unit
                    _unitConverter.TargetIndex = value

                    ' The stored quantity never changes here; only its representation in the newly
                    ' selected unit does.
                    Dim unitSelected As Double = _unitConverter.ConvertFromBase(_baseValue)
                    If Not DoubleEquals(DisplayValue, unitSelected, DBL_CONVERTER_ERROR) Then
                        DisplayValue = unitSelected
                    End If

                    ' Refreshes the units label and rewrites the text in the new unit.
                    SetDisplayFormat()
                    ' The text now differs from what it held at focus, so without this flag the
                    ' next OnValidating would take the reformatted, rounded text as a user edit
                    ' and commit it back to the base value. The flag is cleared on the next
                    ' GotFocus.
                    value_changed_by_unit_change = True

                    OnPropertyChanged(PI_DISPLAY_UNIT)
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Empty without a converter; otherwise the converter's name for the current index.
    ''' </summary>
    Public ReadOnly Property DisplayUnitString() As String Implements IDisplayDecimalsWithUnits.DisplayUnitString
        Get
            If _unitConverter Is Nothing Then
                Return String.Empty
            End If

            ' Reads through DisplayUnit, which is the owned converter's TargetIndex.
            Return _unitConverter.getName(DisplayUnit)
        End Get
    End Property

#End Region

#Region "DefaultUnit"
    Public Const PI_DEFAULT_UNIT As String = "DefaultUnit"
    Dim _defaultUnit As Integer = 0
    <DefaultValue(0)> _
    Public Property DefaultUnit() As Integer Implements IDefineOneDefaultUnit.DefaultUnit
        Get
            Return _defaultUnit
        End Get
        Set(ByVal value As Integer)
            ' No equality check: every assignment re-applies the unit and raises the notice.
            Me._defaultUnit = value
            ' Has effect only once a converter exists; set before the converter, the default is
            ' stored but applied again only when DisplayUnitSelector toggles.
            Me.DisplayUnit = value
            OnPropertyChanged(DoubleUnitInput3.PI_DEFAULT_UNIT)
        End Set
    End Property

#End Region

#Region "DisplayUnitSelector"


    Public Const PI_UNIT_SELECTION_ENABLED As String = "UnitSelectionEnabled"
    Private m_UnitSelectionEnabled As Boolean

    ''' <summary>
    '''  Get or sets whether it is possible to change units by selecting another unit in the unit drop down list.
    ''' </summary>
    ''' <value></value> The default value is false
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    Public Property DisplayUnitSelector() As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return m_UnitSelectionEnabled
        End Get

        Set(ByVal value As Boolean)
            ' Without this early exit, re-assigning the same flag would reset the display unit to
            ' the default.
            If m_UnitSelectionEnabled = value Then
                Exit Property
            End If

            m_UnitSelectionEnabled = value
            ' Turning the selector on or off also resets the display unit to DefaultUnit.
            DropDownButton.Visible = m_UnitSelectionEnabled

            'Update displayed unit
            DisplayUnit = _defaultUnit

            ' Resizing runs after the unit reset so the units panel width fits the new selector
            ' state.
            AdjustSize()
            OnPropertyChanged(PI_UNIT_SELECTION_ENABLED)
        End Set
    End Property

    ''' <summary>
    ''' DisplayUnitSelector under the name of its change notice.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property UnitSelectionEnabled() As Boolean
        Get
            Return DisplayUnitSelector
        End Get
        Set(ByVal value As Boolean)
            DisplayUnitSelector = value
        End Set
    End Property

#End Region


#Region "WidthOfUnitSelector"
    Public Const PI_WIDTH_UNIT_SELECTOR As String = "WidthOfUnitSelector"
    ''' <summary>
    ''' Units panel width in pixels when the selector is shown; AdjustSize adds the dropdown width
    ''' when AutoAdjustWidths is set.
    ''' </summary>
    Dim _widthOfUnitSelector As Integer = 50
    <DefaultValue(50)> _
    Public Property WidthOfUnitSelector() As Integer
        Get
            Return _widthOfUnitSelector
        End Get
        Set(ByVal value As Integer)
            If value = _widthOfUnitSelector Then
                Exit Property
            End If
            _widthOfUnitSelector = value
            AdjustSize()
            OnPropertyChanged(PI_WIDTH_UNIT_SELECTOR)
        End Set
    End Property

#End Region

#Region "AutoAdjustWidths"

    Public Const PI_AUTO_ADJUST_WIDTHS As String = "AutoAdjustWidths"
    ''' <summary>
    ''' Off by default, so the units panel is exactly WidthOfUnitSelector pixels wide.
    ''' </summary>
    Dim m_bAutoAdjustWidths As Boolean
    <DefaultValue(False)> _
    Public Property AutoAdjustWidths() As Boolean
        Get
            Return m_bAutoAdjustWidths
        End Get
        Set(ByVal value As Boolean)
            If m_bAutoAdjustWidths = value Then
                Exit Property
            End If
            m_bAutoAdjustWidths = value
            AdjustSize()
            OnPropertyChanged(PI_AUTO_ADJUST_WIDTHS)
        End Set
    End Property

#End Region

#Region "DisplayWidthSetting"
    Public Const PI_NUMBER_OF_DECIMALS As String = "NumberOfDecimals"
    ''' <summary>
    ''' Fractional places used in DisplayFormat; the setter keeps it at zero or above.
    ''' </summary>
    Dim _numberOfDecimals As Integer = 2
    ''' <summary>
    ''' The default number of decimals displayed in base units
    ''' </summary>
    ''' <remarks>When no unitconverter is set, this determines the minimum number of
    ''' decimals.
    ''' Default 2.</remarks>
    <DefaultValue(2)> _
    Public Property DisplayedDigits() As Integer Implements IDisplayDecimalsWithUnits.DisplayedDigits
        Get
            Return _numberOfDecimals
        End Get
        Set(ByVal value As Integer)
            If _numberOfDecimals = value Then
                Exit Property
            End If
            _numberOfDecimals = value
            ' Negative input is stored as 0, which yields the format "0." with no fractional
            ' placeholders.
            If _numberOfDecimals < 0 Then _numberOfDecimals = 0
            SetDisplayFormat()
            OnPropertyChanged(PI_NUMBER_OF_DECIMALS)

        End Set
    End Property

    ''' <summary>
    ''' DisplayedDigits under the name the designers set.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property NumberOfSignificantDigits() As Integer
        Get
            Return DisplayedDigits
        End Get
        Set(ByVal value As Integer)
            DisplayedDigits = value
        End Set
    End Property

    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeros"
    ''' <summary>
    ''' Chooses the placeholder character SetDisplayFormat repeats: "0" pads with zeros, "#" drops
    ''' trailing ones.
    ''' </summary>
    Dim _showTrailingZeros As Boolean = True
    ''' <summary>
    ''' If set to true, trailing zeros will be displayed. Default set to true.
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(True)> _
    Public Property DisplayTrailingZeros() As Boolean Implements IDisplayDecimalsWithUnits.DisplayTrailingZeros
        Get
            Return _showTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If _showTrailingZeros = value Then
                Exit Property
            End If
            _showTrailingZeros = value
            SetDisplayFormat()
            OnPropertyChanged(PI_SHOW_TRAILING_ZEROS)
        End Set
    End Property

    ''' <summary>
    ''' DisplayTrailingZeros under the name of its change notice.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ShowTrailingZeros() As Boolean
        Get
            Return DisplayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            DisplayTrailingZeros = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Built only by SetDisplayFormat and used by every ToString call that fills the text box.
    ''' </summary>
    Dim _displayFormat As String
    ''' <summary>
    ''' Private setter: callers see the format but change it only through DisplayedDigits or
    ''' DisplayTrailingZeros.
    ''' </summary>
    Public Property DisplayFormat() As String
        Get
            Return _displayFormat
        End Get
        Private Set(ByVal value As String)
            If Not String.Equals(_displayFormat, value) Then
                _displayFormat = value
            End If
        End Set
    End Property

#Region "Form_Events"

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        ' The unit dropdown shows only when the control is enabled, a selector is wanted and a
        ' converter exists.
        DropDownButton.Visible = (Enabled AndAlso DisplayUnitSelector AndAlso _unitConverter IsNot Nothing)
        UpdateTextboxBackColor()
        AdjustSize()
        ' The base handler runs first, then the text is reloaded so HideTextWhenDisabled can blank
        ' or restore it for the new state.
        MyBase.OnEnabledChanged(e)
        LoadTextboxSetting()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        ' Layout is redone only when becoming visible, so size changes made while hidden are
        ' applied before showing.
        If Visible Then
            AdjustSize()
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

#If Not TRIAL Then
    ''' <summary>
    ''' Takes over the entered value when validating this control
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' A unit change since focus reformatted the text, so the whole commit, including the text
        ' reset at the end, is skipped.
        If value_changed_by_unit_change Then
            Exit Sub
        End If

        ' This fallback is used only when the textbox is empty. WhenUserEntersEmptyValue chooses
        ' it: NaN, the current display value, negative infinity, or 0.
        Dim enteredValue As Double
        ' Aliases share values with these four cases, so Zero and every alias of it land in Case
        ' Else.
        Select Case WhenUserEntersEmptyValue
            Case EmptyStateValue.NaN
                enteredValue = Double.NaN
            Case EmptyStateValue.PreviousValue
                enteredValue = _displayValue
            Case EmptyStateValue.NegativeInfinity
                enteredValue = Double.NegativeInfinity
            ' Example: with WhenUserEntersEmptyValue set to SetToZero, an emptied box commits 0.
            Case Else
                enteredValue = 0.0
        End Select

        ' Non-empty text overrides the fallback. TryParse sets the value to 0 when parsing fails,
        ' so unparseable text commits 0.
        If Not String.IsNullOrEmpty(input_textbox.Text) Then
            ' Parsing uses the current culture, matching the decimal separator the KeyPress filter
            ' allows.
            Double.TryParse(input_textbox.Text, enteredValue)
        End If

        ' Nothing is committed from a read-only box or from text equal to what the box held when
        ' it gained focus.
        If Not Me.IsInputReadOnly AndAlso ValueChangedByUser() Then
            If _unitConverter IsNot Nothing Then

                ' The current display value, recomputed from the base, is used to detect whether
                ' the entry really differs.
                Dim oldValue As Double = _unitConverter.ConvertFromBase(BaseValue)
                Dim tempValue As Double = _unitConverter.ConvertToBase(enteredValue)

                ' The preventative check sees the base value, not the typed one. A blocking result
                ' shows a message box and leaves BaseValue untouched; re-entering the same display
                ' value is ignored unless the current value is NaN.
                If PostPreventativeEndorsement(tempValue) AndAlso
                      (Not DoubleEquals(enteredValue, oldValue, DBL_CONVERTER_ERROR) OrElse
                      Double.IsNaN(oldValue)) Then
                    BaseValue = tempValue
                End If
            Else
                If PostPreventativeEndorsement(enteredValue) Then
                    BaseValue = enteredValue
                End If
            End If
        End If

        ' The text is always rewritten from the stored display value, so rejected or unparseable
        ' input is replaced by the last accepted value.
        ClearTextOfInput()
        MyBase.OnValidating(e)
    End Sub
#End If


#End Region

#Region "SetupUnitSelector"


    ''' <summary>
    ''' Builds a fresh unit selector for the current converter and wires its events, so it must run
    ''' after _unitConverter is assigned.
    ''' </summary>
    Private Sub PopulateUnitSelector()
        ' Only a control of the selector type is unhooked; any other control in the container has
        ' no handlers here.
        Dim selectorControl As AbstractUnitSelectorControl = TryCast(DropDownControlContainer.Control, AbstractUnitSelectorControl)

        'Make sure the previous unit selector no longer reports to this control
        If selectorControl IsNot Nothing Then
            RemoveHandler selectorControl.UnitSelected, AddressOf SetUnit
            RemoveHandler DropDownButton.PopupOpen, AddressOf UpdateSelectableUnitsList
        End If

        ' With no converter, the old selector stays in the container but no longer reports to this
        ' control.
        If _unitConverter Is Nothing Then
            Exit Sub
        End If

        ' Picks the selector matching the converter; Nothing means this converter has no selector.
        selectorControl = AbstractUnitSelectorControl.GetTypedUnitSelectorControl(_unitConverter)

        'Check whether a corresponding unit selector control can be created
        If selectorControl Is Nothing Then
            ' The previous selector, already unhooked above, stays in the container in this case.
            Exit Sub
        End If

        'A unit selector control is available. Use this control.
        DropDownControlContainer.Control = selectorControl

        ' The selector reports picks through SetUnit, and each popup opening refreshes its list.
        AddHandler selectorControl.UnitSelected, AddressOf SetUnit
        AddHandler DropDownButton.PopupOpen, AddressOf UpdateSelectableUnitsList
    End Sub


    ''' <summary>
    ''' Runs each time the dropdown opens, so the list reflects the current base value and unit
    ''' rather than those at assignment time.
    ''' </summary>
    Private Sub UpdateSelectableUnitsList(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectorControl As AbstractUnitSelectorControl = TryCast(DropDownControlContainer.Control, AbstractUnitSelectorControl)
        If selectorControl Is Nothing Then
            Exit Sub
        End If
        If _unitConverter IsNot Nothing Then
            ' The selector receives a clone, so it cannot change TargetIndex on the control's own
            ' converter.
            selectorControl.UpdateValues(_unitConverter.Clone(), BaseValue)
        End If
    End Sub

#End Region

#Region "OnUnitSelectedEvent"


    ''' <summary>
    ''' Applies a unit picked in the dropdown through DisplayUnit, which reconverts the display
    ''' value and marks the text as changed by a unit change.
    ''' </summary>
    Private Sub SetUnit(ByVal sender As Object, ByVal e As AbstractUnitSelectorControl.UnitSelectedEventArg)
        'OnUnitSelected Event Handler
        DisplayUnit = e.UnitIndex

        ' Set again here because DisplayUnit returns early when the picked index equals the
        ' current one.
        unitsLabel.Text = _unitConverter.getName(e.UnitIndex)

        ' Closes the popup after each pick.
        DropDownButton.Expanded = False


    End Sub

#End Region

#Region "LayoutControls"

    ''' <summary>
    ''' Reserves a 30-pixel strip at the left for the push button or its space. Example: a 200-pixel
    ''' control places the input panel at x=30 with width 170; otherwise at x=0 with width 200.
    ''' </summary>
    Private Sub LeaveSuitableSpace()
        If LeaveSpaceForPushButton OrElse ShowPushButton Then
            ' The vertical position is kept; only the horizontal offset and width change.
            PanelDoubleInput.Location = New Point(30, PanelDoubleInput.Location.Y)
            PanelDoubleInput.Width = Me.Width - 30
        Else
            PanelDoubleInput.Location = New Point(0, PanelDoubleInput.Location.Y)
            PanelDoubleInput.Width = Me.Width

        End If
    End Sub


    ''' <summary>
    ''' Sizes the units panel only while the unit selector is shown; otherwise the layout is left as
    ''' it was.
    ''' </summary>
    Private Sub AdjustSize()
        Dim cellWidth As Integer
        ' With AutoAdjustWidths and a button 20 pixels wide, the cell is 50 + 20 = 70 pixels at
        ' the default width.
        If DisplayUnitSelector Then
            If AutoAdjustWidths Then

                'Add width of drop down button if the dropdown button is visible
                cellWidth = WidthOfUnitSelector + DropDownButton.Width

            Else
                'Width to show the longest unit string
                cellWidth = WidthOfUnitSelector
            End If
            ' A hidden dropdown button still has its width reserved as right padding on the label.
            unitsLabel.PaddingRight = If(DropDownButton.Visible, 0, DropDownButton.Width)
            unitsPanel.Size = New Size(cellWidth, unitsPanel.Height)
            ' Re-applied because the control width may have changed since the last layout.
            LeaveSuitableSpace()
        End If
    End Sub

#End Region

#Region "Display"

    ''' <summary>
    ''' Rebuilds the display format from the digit and trailing-zero settings, refreshes the units
    ''' label and rewrites the text with it.
    ''' </summary>
    Private Sub SetDisplayFormat()
        ' Examples: 3 digits with trailing zeros gives "0.000", so 1.5 shows as 1.500; without
        ' them "0.###" shows 1.5.
        Dim newFormat As String = String.Format("0.{0}", New String(If(DisplayTrailingZeros, "0"c, "#"c), DisplayedDigits))

        ' Recolors before the format changes; the text written by LoadTextboxSetting below
        ' recolors again.
        UpdateTextboxBackColor()
        RaiseEvent DisplayFormatChanged(Me, New EventArgs())

        ' Checked only here, so the infinity format applies when the format is rebuilt while the
        ' display value is infinite.
        If Double.IsInfinity(DisplayValue) Then
            newFormat = Global.CalteNor.My.Resources.Resources.str_Infinity
        End If

        ' Without a converter the units label is left as it is.
        If _unitConverter IsNot Nothing Then
            unitsLabel.Text = _unitConverter.getName(DisplayUnit)
        End If

        ' Must be assigned before LoadTextboxSetting, which formats the text with it.
        DisplayFormat = newFormat

        ' The text box is rewritten so it shows the value in the new format at once.
        LoadTextboxSetting()

    End Sub

#End Region

#Region "Display_State"

    ''' <summary>
    ''' Writes the display value into the text box, applying the empty-display rules and then the
    ''' disabled rule.
    ''' </summary>
    Private Sub LoadTextboxSetting()
        ' ClearTextOfInput below writes the same text again before applying its blanking rules.
        input_textbox.Text = _displayValue.ToString(DisplayFormat)
        ' Blanks NaN, zero or infinity where their display flags are off and recolors the box.
        ClearTextOfInput()
        ' Applied last, so a disabled control with HideTextWhenDisabled shows nothing whatever the
        ' value.
        If Not Enabled AndAlso HideTextWhenDisabled Then
            input_textbox.Text = String.Empty
        End If
    End Sub


    ''' <summary>
    ''' Sets the warning icon and border from DisplayState, then the background from read-only
    ''' state, the empty-display rule and the initial-value highlight. Overridable so derived
    ''' controls can restyle.
    ''' </summary>
    Protected Overridable Sub UpdateTextboxBackColor()

        ' Information and Normal both fall to the last branch, which hides the icon.
        If DisplayState = IDisplayErrorHighlight.State.Errors Then
            ' The icon background follows the read-only choice so it blends with the text box.
            WarningPictureBox.BackColor = If(IsInputReadOnly, Color.FromArgb(217, 217, 223), Color.White)
            WarningPictureBox.Visible = True
            WarningPictureBox.Image = Global.CalteNor.My.Resources.Resources.error_14x14
            input_textbox.Border.BorderColor = Color.Red
        ElseIf DisplayState = IDisplayErrorHighlight.State.Warnings Then
            WarningPictureBox.Visible = True
            WarningPictureBox.Image = Global.CalteNor.My.Resources.Resources.warning_small_16x16
            input_textbox.Border.BorderColor = Color.Orange
        Else
            ' Hiding the icon alone is enough; the tooltip assigned in UpdateEndorsement stays
            ' attached to the hidden picture.
            WarningPictureBox.Visible = False
            input_textbox.Border.BorderColor = Nothing
        End If

        ' Read-only returns early, so neither the highlight nor isValueChanged is updated while
        ' read-only.
        If IsInputReadOnly Then
            'Gray
            If StyleManager.Style = eStyle.Office2007Blue Then
                ' The gray depends on the DotNetBar style manager's current style.
                input_textbox.BackColor = Color.FromArgb(215, 226, 239)
            Else
                input_textbox.BackColor = Color.FromArgb(227, 227, 233)
            End If
            ' Exits before isValueChanged is recomputed.
            Exit Sub

        End If

        'Expect a user input of this input control. Values either set by the user or changes in units are considered to trigger
        'a user input.
        Dim nothingComparison As Boolean

        ' The first branch holds only when the value would be shown as text. Example: with
        ' isZeroDisplayed false and DisplayValue 0, the box shows empty and counts as awaiting
        ' input.
        If (isNaNDisplayed OrElse Not Double.IsNaN(DisplayValue)) _
        AndAlso (isZeroDisplayed OrElse DisplayValue <> 0.0) _
        AndAlso Not (Not isInfinityDisplayed AndAlso Double.IsInfinity(DisplayValue)) _
        Then
            ' The value is visible as text, so it does not count as awaiting input.
            nothingComparison = False
        Else
            'This point is reached if one of the previously listed cases was accomplished

            'If the control is defined in a way that NaN should be displayed as empty string or 0 should be displayed as empty string
            'the control is currently coded to display an input after the initial value has been changed.
            nothingComparison = True
        End If

        'This adjustment allows faster determination of change without comparing double values, especially for 
        'double that can be NaN
        isValueChanged = Not DoubleEquals(BaseValue, _initialValue, 0.0)

        ' Highlighted when required input is on and the box is empty, or when required input and
        ' IntialValueHighlight are on and the value still equals the initial value.
        input_textbox.BackColor = If(
            (ShowRequiredInputHighlight AndAlso nothingComparison) OrElse (ShowRequiredInputHighlight AndAlso Not isValueChanged AndAlso IntialValueHighlight),
            RequiredInputHighlightColor,
            SystemColors.Window)

    End Sub

    ''' <summary>
    ''' Resets the text from the stored display value, then blanks hidden values; callers use it to
    ''' drop unaccepted text.
    ''' </summary>
    Private Sub ClearTextOfInput()
        'update invalid text after reloading
        input_textbox.Text = _displayValue.ToString(DisplayFormat)
        ' Each blanking rule is checked separately, so any one hidden case leaves the box empty.
        If Not isNaNDisplayed AndAlso Double.IsNaN(_displayValue) Then
            input_textbox.Text = String.Empty
        End If
        ' Exact comparison: only a display value of exactly 0 is hidden, not one within tolerance.
        If Not isZeroDisplayed AndAlso _displayValue = 0.0 Then
            input_textbox.Text = String.Empty
        End If
        ' Covers both positive and negative infinity.
        If Not isInfinityDisplayed AndAlso Double.IsInfinity(_displayValue) Then
            input_textbox.Text = String.Empty
        End If

        ' Recolors after the text is settled, since the highlight depends on what is shown.
        UpdateTextboxBackColor()
    End Sub

#End Region

#Region "Endorse"

    ''' <summary>
    ''' Set through Endorse and read on each BaseValue change by UpdateEndorsement.
    ''' </summary>
    Dim _endorsementDelegate As IProvideEndorsement.EndorsementDelegate

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Endorse() As IProvideEndorsement.EndorsementDelegate Implements IProvideEndorsement.Endorse
        Get
            Return _endorsementDelegate
        End Get
        Set(ByVal value As IProvideEndorsement.EndorsementDelegate)
            ' Assigning the same delegate again neither resets the state nor re-runs the check.
            If value Is _endorsementDelegate Then
                Exit Property
            End If

            ' Only the first assignment resets DisplayState to Normal; replacing one delegate with
            ' another keeps the state until UpdateEndorsement sets it.
            If _endorsementDelegate Is Nothing Then
                DisplayState = IDisplayErrorHighlight.State.Normal
            End If
            _endorsementDelegate = value
            ' Runs the new delegate at once on the current base value. Assigning Nothing leaves
            ' the last state and tooltip in place, because UpdateEndorsement then exits early.
            UpdateEndorsement()

        End Set
    End Property

    ''' <summary>
    ''' Invokes the delegate on every read rather than caching a message.
    ''' </summary>
    Public ReadOnly Property EndorseMessage() As String
        Get
            If Endorse IsNot Nothing Then
                ' Uses the base value, the same input UpdateEndorsement passes to the delegate.
                Return Endorse.Invoke(BaseValue).MessageString
            Else
                Return String.Empty
            End If
        End Get
    End Property


    ''' <summary>
    ''' Runs the endorsement delegate on the current base value, updates the warning tooltip and
    ''' maps the message type to DisplayState.
    ''' </summary>
    Private Sub UpdateEndorsement()
        If Endorse Is Nothing Then
            Exit Sub
        End If

        ' The delegate always receives the base value, never the display value.
        Dim endorsementMessage As UUBase.Common.String.Message = Endorse.Invoke(BaseValue)

        ' The tooltip text is rebuilt even when the result is Normal; it shows only while the
        ' warning icon is visible.
        Dim tooltipText As String = String.Format("The value could not be set: {0}", endorsementMessage.MessageString)

        ' DotNetBar super tooltip with empty header and footer; only the body text carries the
        ' message.
        Dim tooltipInfo As New SuperTooltipInfo(String.Empty, String.Empty, tooltipText, Nothing, Nothing, eTooltipColor.Office2003)
        SuperTooltip1.SetSuperTooltip(WarningPictureBox, tooltipInfo)

        ' DisplayState's setter recolors only when the state really changes.
        Select Case endorsementMessage.TypeOfMessage
            'If endorsement able to crate blocking message, set state to error.
            'If not, but other message string is present, set state to warning.
            'Otherwise, set state to normal.
            Case MessageType.Unendorsed
                ' Unendorsed maps to the warning state, which shows the orange border.
                DisplayState = IDisplayErrorHighlight.State.Warnings
            Case MessageType.Informed
                DisplayState = IDisplayErrorHighlight.State.Information
            Case MessageType.Blocking
                DisplayState = IDisplayErrorHighlight.State.Errors
            ' Any other message type clears the highlight back to Normal.
            Case Else
                DisplayState = IDisplayErrorHighlight.State.Normal
        End Select

    End Sub

#End Region

#Region "Preventative Endorse"

    ''' <summary>
    ''' Consulted only in OnValidating, before a typed value is committed.
    ''' </summary>
    Private m_PreEndorsDelegate As IProvidePreventativeEndorsement.EndorsementDelegate
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property PreventativeEndorse() As IProvidePreventativeEndorsement.EndorsementDelegate Implements IProvidePreventativeEndorsement.PreventativeEndorse
        Get
            Return m_PreEndorsDelegate
        End Get
        Set(ByVal Value As IProvidePreventativeEndorsement.EndorsementDelegate)
            ' Re-assigning the same delegate is ignored.
            If Value Is m_PreEndorsDelegate Then
                Exit Property
            End If
            ' The first assignment resets DisplayState to Normal; no check runs until the next
            ' commit.
            If m_PreEndorsDelegate Is Nothing Then
                DisplayState = IDisplayErrorHighlight.State.Normal
            End If
            m_PreEndorsDelegate = Value

        End Set
    End Property

    ''' <summary>
    ''' Returns False only for a Blocking result, after telling the user with a modal message box;
    ''' all other types, or no delegate, allow the commit.
    ''' </summary>
    Private Function PostPreventativeEndorsement(ByVal d As Double) As Boolean
        If PreventativeEndorse IsNot Nothing Then
            Dim endorsementMessage As UUBase.Common.String.Message = PreventativeEndorse.Invoke(d)
            ' Informed or Unendorsed results pass here; they surface through UpdateEndorsement
            ' after the value is stored.
            If endorsementMessage.TypeOfMessage = Blocking Then
                MessageBox.Show(endorsementMessage.MessageString, Global.CalteNor.My.Resources.Resources.str_Invalid_Value, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If
        ' True with no delegate, so every entry is committed.
        Return True

    End Function
#End Region

    ''' <summary>
    ''' Text captured at focus; ValueChangedByUser compares the current text with it to decide
    ''' whether OnValidating commits.
    ''' </summary>
    Dim val_input_text As String
    ''' <summary>
    ''' Set by a unit change and cleared on focus; OnValidating skips the commit while it is set.
    ''' </summary>
    Dim value_changed_by_unit_change As Boolean

    ''' <summary>
    ''' Runs on each focus, so a unit change made before this focus no longer blocks the next
    ''' commit.
    ''' </summary>
    Private Sub input_textbox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles input_textbox.GotFocus
        val_input_text = input_textbox.Text
        value_changed_by_unit_change = False
    End Sub

    ''' <summary>
    ''' Compares strings, not values: "1.50" and "1.5" count as different, and setting the text back
    ''' to its focus value counts as no change.
    ''' </summary>
    Public Function ValueChangedByUser() As Boolean
        Return val_input_text <> input_textbox.Text
    End Function
#Region "PushButton"

#Region "PushButtonControlling"

    ''' <summary>
    ''' PushButtonClick is being raised when the button is being clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PushButtonClick(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Re-raised with the button as sender, not this control.
    ''' </summary>
    Private Sub PushButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PushButton.Click
        RaiseEvent PushButtonClick(sender, e)
    End Sub


#End Region

#End Region

#Region "Input handling"

    ''' <summary>
    ''' Filters keystrokes: one culture-specific decimal separator, a minus that toggles the sign,
    ''' digits and control characters; everything else is swallowed.
    ''' </summary>
    Private Sub input_textbox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles input_textbox.KeyPress
        ' Read on every key press, so it follows the current culture, the same one Double.TryParse
        ' uses.
        Dim decimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        ' Compared as a string because some cultures use a multi-character separator; such a
        ' separator never equals a single key char.
        If CStr(e.KeyChar) = decimalSeparator AndAlso Not IsInputReadOnly Then
            'Only one decimal separator is allowed
            If input_textbox.SelectionLength = input_textbox.Text.Length Then
                ' With everything selected the box is cleared and the key is not handled, so the
                ' separator starts a new entry.
                input_textbox.Clear()
            ElseIf input_textbox.Text.Contains(decimalSeparator) Then
                ' A second separator is swallowed.
                e.Handled = True
            End If
        ElseIf e.KeyChar.Equals("-"c) AndAlso Not IsInputReadOnly Then
            'The minus sign toggles the sign of the value
            If input_textbox.SelectionLength = input_textbox.Text.Length Then
                ' Typing minus over a full selection starts a fresh entry; the empty box then
                ' takes a normal minus.
                input_textbox.Clear()
            End If
            ' Example: "12" becomes "-12", and "-12" becomes "12" on the next minus; the typed
            ' minus itself is swallowed.
            If input_textbox.Text.Contains("-") Then
                input_textbox.Text = input_textbox.Text.Replace("-", String.Empty)
                e.Handled = True
            ElseIf input_textbox.Text.Length > 0 Then
                ' The minus goes in front wherever the caret is.
                input_textbox.Text = input_textbox.Text.Insert(0, "-")
                e.Handled = True
            End If
            ' The caret is moved to the end after the text is rewritten.
            input_textbox.Select(input_textbox.Text.Length, 0)
        ElseIf Not (Char.IsNumber(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then
            ' Char.IsNumber accepts any Unicode numeric character, not only ASCII digits.
            e.Handled = True
        End If

        'Enter commits the value by moving the focus away and back
        If e.KeyChar = ControlChars.Cr AndAlso input_textbox.Focused Then
            ' Moving focus to the parent and back makes this control validate and commit the text
            ' while the user keeps typing in it.
            If Parent IsNot Nothing AndAlso Parent.CanFocus AndAlso Not TypeOf Parent Is RibbonBar Then
                Parent.Focus()
                input_textbox.Focus()
            Else
                ' Toggling Enabled takes focus away and fires OnEnabledChanged twice, reloading
                ' the text from the stored value.
                Me.Enabled = False
                Me.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the flag so the next mouse click into the box selects all again.
    ''' </summary>
    Private Sub input_textbox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles input_textbox.Leave
        m_bAllSelected = False
    End Sub

    ''' <summary>
    ''' Keyboard focus selects all at once; mouse focus is left to MouseUp so the click does not
    ''' undo the selection.
    ''' </summary>
    Private Sub input_textbox_GotFocusSelectAll(ByVal sender As Object, ByVal e As EventArgs) Handles input_textbox.GotFocus
        ' MouseButtons is read at focus time to tell a click from keyboard navigation.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.None Then
            input_textbox.SelectAll()
            m_bAllSelected = True
        End If
    End Sub

    ''' <summary>
    ''' Selects all on the first click only when the click left no selection, so a drag-selection is
    ''' kept.
    ''' </summary>
    Private Sub input_textbox_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles input_textbox.MouseUp
        ' After the first select-all, later clicks place the caret normally until the box is left.
        If Not m_bAllSelected AndAlso input_textbox.SelectionLength = 0 Then
            m_bAllSelected = True
            input_textbox.SelectAll()
        End If
    End Sub

#End Region

#Region "Warning and Nothing"
    ''' <summary>
    ''' This flag stores the state that the text was already selected on entering the textbox. If so, no need to select all again.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_bAllSelected As Boolean
#End Region


End Class
