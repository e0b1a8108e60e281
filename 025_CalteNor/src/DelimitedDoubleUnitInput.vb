' A WinForms user control for entering a list of numbers as delimited text with a physical unit.
' It stores the numbers as base-unit values and shows them converted to a selectable display unit.
' Values flow both ways. Setting BaseValues, the unit, the order or the range sorts and clamps the
' base list, converts it to DisplayValues and writes formatted text into the text box. On
' validation or Enter, the text is split, parsed, range-checked, converted back to base units,
' sorted, clamped and re-rendered. value_previously_input, text_on_focus and SomethingIsHappening
' decide when typed text is parsed at all. A drop-down unit selector built from the converter
' changes the display unit, and an optional push button opens a modal multi-value editor whose
' result replaces the base values.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports CalteNor.AbstractUnitSelectorControl
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

''' <summary>
''' A Double input class which allows the user to enter an array of decimals e.g 1;2;3
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.LicenseProvider(GetType(DevComponents.DotNetBar.DotNetBarSuperTooltipLicenseProvider))>
Public Class DelimitedDoubleUnitInput
    Inherits UserControl
    Implements ComponentModel.INotifyPropertyChanged, IDisplayDecimalsWithUnits, IProdiveUnitSelection
#Region "Cursor"
        ''' <summary>
        ''' Two ends of a text-box selection as character offsets; the end may lie before the start,
        ''' and an end of -1 means no selection.
        ''' </summary>
        Private cursor_start As Integer
        Private cursor_end As Integer

    ''' <summary>
    ''' Applies the stored offsets to the text box, turning a backwards range into a forward one
    ''' because Select takes a start and a non-negative length.
    ''' </summary>
    Private Sub SetCursorPosition()
        Dim length As Integer = cursor_end - cursor_start
        If cursor_end = -1 OrElse cursor_end = cursor_start Then
            input_textbox.SelectionStart = cursor_start
            input_textbox.SelectionLength = 0
            Return
        End If

        If length >= 0 Then
            input_textbox.Select(cursor_start, length)
            Return
        End If

        ' Reversed range: with start 5 and end 2 the length is -3, so the selection becomes
        ' Select(2, 3), covering the same characters.
        input_textbox.SelectionStart = cursor_end
        input_textbox.SelectionLength = 0
        input_textbox.Select(cursor_end, 0 - length)
    End Sub
#End Region
#Region "vars, props, etc"
    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Only the BaseValues name also raises BaseValuesChanged, so every caller passing
    ''' PI_BASE_VALUES keeps the two events in step.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
        If str = PI_BASE_VALUES Then RaiseEvent BaseValuesChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Raised with PropertyChanged for BaseValues: a binding that listens for a property's own
    ''' change event (Mono's) writes the values back through it.
    ''' </summary>
    Public Event BaseValuesChanged As EventHandler

    ''' <summary>
    ''' Text last written by UpdateTextBoxDisplay or accepted by OnValidating; OnValidating skips
    ''' parsing while the box still holds exactly this text.
    ''' </summary>
    Private value_previously_input As String

    ''' <summary>
    ''' With no converter the label keeps its old text.
    ''' </summary>
    Private Sub UnitChanged()
        If unit_converter IsNot Nothing Then
            Me.unitsLabel.Text = unit_converter.getName(Me.DisplayUnit)
        End If
    End Sub

    ''' <summary>
    ''' Detaches handlers from the old selector first, so repeated calls never leave a second
    ''' PopupOpen subscription. With no converter, or no selector for it, the method stops after
    ''' detaching and leaves the old control in the container.
    ''' </summary>
    Private Sub Unit_converter_DefaultUnitChanged()
        Dim unitselect As AbstractUnitSelectorControl = TryCast(Me.DropDownControlContainer.Control, AbstractUnitSelectorControl)
        If unitselect IsNot Nothing Then
            RemoveHandler unitselect.UnitSelected, AddressOf AbstractUnitSelectorControl1_UnitSelected
            RemoveHandler DropDownButton.PopupOpen, AddressOf DropDownButton_PopupOpen
        End If

        If unit_converter Is Nothing Then Return
        unitselect = AbstractUnitSelectorControl.GetTypedUnitSelectorControl(unit_converter)
        If unitselect Is Nothing Then Return

        DropDownControlContainer.Control = unitselect

        AddHandler unitselect.UnitSelected, AddressOf AbstractUnitSelectorControl1_UnitSelected
        AddHandler DropDownButton.PopupOpen, AddressOf DropDownButton_PopupOpen
    End Sub


    ''' <summary>
    ''' The setter keeps the caller's list itself rather than a copy, so the sorting and clamping
    ''' below change that list in place.
    ''' </summary>
    Private p_base_values As List(Of Double)
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property BaseValues As List(Of Double)
        Get
            If p_base_values Is Nothing Then p_base_values = New List(Of Double)
            Return p_base_values
        End Get
        Set(value As List(Of Double))
            ' Reference check: assigning the same list again, even with changed contents, does
            ' nothing; pass a new list to force sorting, clamping and notification.
            If value IsNot p_base_values Then
                p_base_values = value
                SortBaseValues()
                ' Sort first, then clamp; clamping also rebuilds DisplayValues and the text box.
                Clamp_BaseValues()
                OnPropertyChanged(PI_BASE_VALUES)

            End If
        End Set
    End Property
    Public Const PI_BASE_VALUES As String = "BaseValues"


    ''' <summary>
    ''' Base values converted into the display unit; callers get the live list, which OnValidating
    ''' refills from typed text.
    ''' </summary>
    Private p_display_values As List(Of Double)
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DisplayValues As List(Of Double)
        Get
            Return Me.p_display_values
        End Get
    End Property
    Public Const PI_DISPLAY_VALUE As String = "DisplayValues"


    Private p_max_base_value As Double
    Public Property MaxBaseValue As Double
        Get
            Return p_max_base_value
        End Get
        Set(ByVal value As Double)
            ' Differences smaller than 0.00001 are ignored, which also suppresses the
            ' notification.
            If DoubleExtensions.EffectivelyEquals(value, p_max_base_value, 0.00001) Then Return
            p_max_base_value = value
            ' Base values outside the new range are removed from the list, not hidden; widening
            ' the range later does not bring them back.
            Clamp_BaseValues()
            OnPropertyChanged(PI_MAX_BASE_VALUE)
        End Set
    End Property
    Public Const PI_MAX_BASE_VALUE As String = "MaxBaseValue"

    Private p_min_base_value As Double
    Public Property MinBaseValue As Double
        Get
            Return p_min_base_value
        End Get
        Set(ByVal value As Double)
            If DoubleExtensions.EffectivelyEquals(value, p_min_base_value, 0.00001) Then Return
            p_min_base_value = value
            Clamp_BaseValues()
            OnPropertyChanged(PI_MIN_BASE_VALUE)
        End Set
    End Property
    Public Const PI_MIN_BASE_VALUE As String = "MinBaseValue"

    Public Enum SortValues
        none
        ascending
        descending
    End Enum

    Private p_sort As SortValues
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SortValue As SortValues
        Get
            Return p_sort
        End Get
        Set(ByVal value As SortValues)
            ' Changing the order re-sorts the stored base values at once and redraws the text.
            If p_sort <> value Then
                p_sort = value
                SortBaseValues()
                UpdateDisplayValues()
                OnPropertyChanged(PI_SORT_VALUE)
            End If
        End Set
    End Property
    Public Const PI_SORT_VALUE As String = "SortValue"

    Private p_show_push_button As Boolean
    <ComponentModel.DefaultValue(False)>
    Public Overridable Property ShowPushButton As Boolean
        Get
            Return Me.p_show_push_button
        End Get
        Set(ByVal value As Boolean)
            ' No change check, so each assignment re-places the input panel and raises a
            ' notification.
            Me.p_show_push_button = value
            Me.PushButton.Visible = Me.p_show_push_button

            AdjustPushButtonPlacement()
            OnPropertyChanged(PI_PUSH_BUTTON_VISIBLE)
        End Set
    End Property
    Public Const PI_PUSH_BUTTON_VISIBLE As String = "ShowPushButton"

    <ComponentModel.DefaultValue(False)>
    Public Overridable Property PushButtonEnabled As Boolean
        Get
            Return Me.PushButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.PushButton.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' While this or ShowPushButton is True, the input panel is shifted right to leave room for the
    ''' push button.
    ''' </summary>
    Private p_leave_space_for_push_button As Boolean
    <ComponentModel.DefaultValue(True)>
    Public Property LeaveSpaceForPushButton() As Boolean
        Get
            Return p_leave_space_for_push_button
        End Get
        Set(ByVal value As Boolean)
            p_leave_space_for_push_button = value

            AdjustPushButtonPlacement()
        End Set
    End Property

    Public Property PushButtonImage As Image
        Get
            Return PushButton.Image
        End Get
        Set(ByVal value As Image)
            PushButton.Image = value
        End Set
    End Property

    <ComponentModel.DefaultValue("")>
    Public Property PushButtonTooltip As String
        Get
            Return PushButton.Tooltip
        End Get
        Set(ByVal value As String)
            PushButton.Tooltip = value
        End Set
    End Property

    Private unit_converter As UnitConverter
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public Property UnitConverter As UnitConverter Implements IDisplayDecimalsWithUnits.UnitConverter
        Get
            ' Returns a clone, so changing the returned converter, its TargetIndex included, does
            ' not affect this control; use DisplayUnit for that.
            If unit_converter IsNot Nothing Then Return unit_converter.Clone()
            Return Nothing
        End Get
        Set(ByVal value As UnitConverter)
            ' Object.Equals decides whether anything happens; for different instances this rests
            ' on UnitConverter's own Equals.
            If Object.Equals(value, unit_converter) Then Return
            unit_converter = value
            ' Clearing the converter only notifies; the display values, label and selector from
            ' the previous converter stay as they are.
            If unit_converter Is Nothing Then
                OnPropertyChanged(PI_UNIT_CONVERTER)
                Return
            End If

            ' Display values are recomputed in the new converter's target unit before the label
            ' and selector are rebuilt from it.
            UpdateDisplayValues()
            DropDownButton.Visible = p_display_unit_selector
            UnitChanged()
            Unit_converter_DefaultUnitChanged()
            OnPropertyChanged(PI_UNIT_CONVERTER)
        End Set
    End Property
    Public Const PI_UNIT_CONVERTER As String = "UnitConverter"

    Public Property DisplayUnit As Integer Implements IDisplayDecimalsWithUnits.DisplayUnit
        Get
            ' Without a converter the unit reads as 0 and writes are ignored.
            If unit_converter Is Nothing Then Return 0
            Return unit_converter.TargetIndex
        End Get
        Set(ByVal value As Integer)
            If unit_converter Is Nothing Then Return
            If unit_converter.TargetIndex = value Then Return

            ' Changes the private converter directly, then refreshes the label and reconverts the
            ' display values and text from the unchanged base values.
            unit_converter.TargetIndex = value
            UnitChanged()
            UpdateDisplayValues()
            ' Makes OnValidating ignore the text box until it next gains focus, so the freshly
            ' converted, rounded text is not parsed back into the base values.
            SomethingIsHappening = True
            OnPropertyChanged(PI_DISPLAY_UNIT)

        End Set
    End Property
    Public Const PI_DISPLAY_UNIT As String = "DisplayUnit"

    Public ReadOnly Property DisplayUnitString As String Implements IDisplayDecimalsWithUnits.DisplayUnitString
        Get
            If unit_converter IsNot Nothing Then Return unit_converter.getName(Me.DisplayUnit)
            Return String.Empty
        End Get

    End Property

    Private p_display_unit_selector As Boolean
    <ComponentModel.DefaultValue(False)>
    Public Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return p_display_unit_selector
        End Get
        Set(ByVal value As Boolean)
            If p_display_unit_selector = value Then Return
            p_display_unit_selector = value
            ' Shows or hides the drop-down button and resizes the unit panel, which adds the
            ' button's width only while this and AutoAdjustWidths are both set.
            DropDownButton.Visible = p_display_unit_selector
            AdjustUnitsPanelWidth()
            OnPropertyChanged(PI_UNIT_SELECTION_ENABLED)
        End Set
    End Property
    Public Const PI_UNIT_SELECTION_ENABLED As String = "UnitSelectionEnabled"


    Private p_displayed_digits As Integer
    Public Property DisplayedDigits As Integer Implements IDisplayDecimalsWithUnits.DisplayedDigits
        Get
            Return Me.p_displayed_digits
        End Get
        Set(ByVal value As Integer)
            If Me.p_displayed_digits = value Then Return
            Me.p_displayed_digits = value
            ' Negative counts are stored as 0; the text is then reformatted from DisplayValues, so
            ' fewer digits change only what is shown.
            If Me.p_displayed_digits < 0 Then Me.p_displayed_digits = 0

            UpdateTextBoxDisplay()
            OnPropertyChanged(PI_DISPLEYED_DIGITS)
        End Set
    End Property
    Public Const PI_DISPLEYED_DIGITS As String = "DisplayDigits"

    ' DisplayedDigits under the name of its change notice.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public Property DisplayDigits As Integer
        Get
            Return DisplayedDigits
        End Get
        Set(ByVal value As Integer)
            DisplayedDigits = value
        End Set
    End Property

    Private p_trailing_zeros As Boolean
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimalsWithUnits.DisplayTrailingZeros
        Get
            Return Me.p_trailing_zeros
        End Get
        Set(ByVal value As Boolean)
            If Me.p_trailing_zeros = value Then Return
            Me.p_trailing_zeros = value

            ' Only the text is reformatted; the stored values are untouched.
            UpdateTextBoxDisplay()
            OnPropertyChanged(PI_SHOW_TRAILING_ZEROS)
        End Set
    End Property
    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeros"

    ' DisplayTrailingZeros under the name of its change notice.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public Property ShowTrailingZeros As Boolean
        Get
            Return DisplayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            DisplayTrailingZeros = value
        End Set
    End Property

    Private p_delimiter As Char
    <ComponentModel.DefaultValue(";"c)>
    Public Property Delimiter As Char
        Get
            Return Me.p_delimiter
        End Get
        Set(ByVal value As Char)
            If Me.p_delimiter = value Then Return
            ' The new delimiter is used by the next parse and redraw, but the text shown now is
            ' not rewritten, so if the user edits it, it is split by the new delimiter.
            Me.p_delimiter = value
            OnPropertyChanged(PI_DELIMITER)
        End Set
    End Property
    Public Const PI_DELIMITER As String = "Delimiter"

    Private p_widthOfUnitSelector As Integer
    <ComponentModel.DefaultValue(50)>
    Public Property WidthOfUnitSelector As Integer
        Get
            Return Me.p_widthOfUnitSelector
        End Get
        Set(ByVal value As Integer)
            If Me.p_widthOfUnitSelector = value Then Return
            Me.p_widthOfUnitSelector = value
            AdjustUnitsPanelWidth()
            OnPropertyChanged(PI_WIDTH_UNIT_SELECTOR)
        End Set
    End Property
    Public Const PI_WIDTH_UNIT_SELECTOR As String = "WidthOfUnitSelector"

    Private p_auto_adjust_widths As Boolean
    <ComponentModel.DefaultValue(True)>
    Public Property AutoAdjustWidths As Boolean
        Get
            Return Me.p_auto_adjust_widths
        End Get
        Set(ByVal value As Boolean)
            If Me.p_auto_adjust_widths = value Then Return
            Me.p_auto_adjust_widths = value
            AdjustUnitsPanelWidth()
            OnPropertyChanged(PI_AUTO_ADJUST_WIDTHS)
        End Set
    End Property
    Public Const PI_AUTO_ADJUST_WIDTHS As String = "AutoAdjustWidths"

    ''' <summary>
    ''' What OnValidating and the push button do with an empty result: EmptyList stores an empty
    ''' list, PreviousValue restores the text from the values already held. NoLongerNull is another
    ''' name for PreviousValue.
    ''' </summary>
    Public Enum EmptyStateValue
        EmptyList
        PreviousValue
        NoLongerNull = PreviousValue
    End Enum
    Private p_when_user_types_empty_value As EmptyStateValue
    <ComponentModel.DefaultValue(EmptyStateValue.PreviousValue)>
    Public Property WhenUserEntersEmptyValue As EmptyStateValue
        Get
            Return Me.p_when_user_types_empty_value
        End Get
        Set(ByVal value As EmptyStateValue)
            If Me.p_when_user_types_empty_value = value Then Return
            Me.p_when_user_types_empty_value = value
            OnPropertyChanged(PI_WHEN_USER_ENTERS_EMPTY_VALUE)
        End Set
    End Property
    Public Const PI_WHEN_USER_ENTERS_EMPTY_VALUE As String = "WhenUserEntersEmptyValue"

    ''' <summary>
    ''' Text box contents captured on focus, compared by ValueChangedByUser.
    ''' </summary>
    Private text_on_focus As String

    ''' <summary>
    ''' While True, OnValidating does nothing; DisplayUnit sets it and the text box's GotFocus
    ''' clears it.
    ''' </summary>
    Private SomethingIsHappening As Boolean
#End Region

#Region "Input"

    Public Sub Initialize(ByVal unitConverter As UnitConverter, ByVal default_metric_unit As Integer, ByVal default_imperial_unit As Integer, ByVal displayBaseUnits As Boolean, ByVal digits As Integer, ByVal sort_value As SortValues, ByVal show_unit_selector As Boolean)
        ' Off the UI thread the method re-runs itself through Invoke, which waits for the UI
        ' thread to finish it.
        If Me.InvokeRequired Then
            Me.Invoke(Sub() Me.Initialize(unitConverter, default_metric_unit, default_imperial_unit, displayBaseUnits, digits, sort_value, show_unit_selector))
            Return
        End If

        ' The converter comes first because the DisplayUnit setter ignores values while there is
        ' no converter; a Nothing converter throws on Clone.
        Me.UnitConverter = unitConverter.Clone()
        Me.DisplayUnitSelector = show_unit_selector
        Me.DisplayedDigits = digits
        ' displayBaseUnits True picks default_metric_unit, otherwise default_imperial_unit.
        Me.DisplayUnit = If(displayBaseUnits, default_metric_unit, default_imperial_unit)
        Me.SortValue = sort_value
    End Sub
    ''' <summary>
    ''' Gives each control its own clone of the converter; a Nothing entry in the array throws. Here
    ''' digits precedes displayBaseUnits, the reverse of the instance method, and the call below
    ''' passes them in the instance order.
    ''' </summary>
    Public Shared Sub Initialize(ByVal controls As DelimitedDoubleUnitInput(), ByVal unitConverter As UnitConverter, ByVal default_metric_unit As Integer, ByVal default_imperial_unit As Integer, ByVal digits As Integer, ByVal displayBaseUnits As Boolean, ByVal sort_value As SortValues, ByVal show_unit_selector As Boolean)
        If controls Is Nothing Then Return

        For i = 0 To controls.Length - 1
            controls(i).Initialize(unitConverter.Clone(), default_metric_unit, default_imperial_unit, displayBaseUnits, digits, sort_value, show_unit_selector)
        Next
    End Sub

    ''' <summary>
    ''' Adjust the width of the units panel to the unit selector
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AdjustUnitsPanelWidth()
        ' With WidthOfUnitSelector 50, a 20-pixel drop-down button, and AutoAdjustWidths and
        ' DisplayUnitSelector set, the panel is 70 wide; otherwise it is 50.
        Dim width As Integer = Me.WidthOfUnitSelector
        If Me.AutoAdjustWidths AndAlso Me.DisplayUnitSelector Then
            width += DropDownButton.Width
        End If

        ' The label is padded by the button's width only while the button is hidden.
        unitsLabel.PaddingRight = If(Not DropDownButton.Visible, DropDownButton.Width, 0)
        unitsPanel.Size = New Size(width, unitsPanel.Height)
        AdjustPushButtonPlacement()
    End Sub

    ''' <summary>
    ''' Ensures the input basevalues is within the min &amp; max basevalues
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Clamp_BaseValues()
        ' True compares the stored numbers to Min/MaxBaseValue as they are, without conversion,
        ' since this list already holds base values.
        RemoveInvalidBaseValues(Me.p_base_values, True)
        UpdateDisplayValues()
    End Sub
    ''' <summary>
    ''' Removes every value outside the inclusive range MinBaseValue to MaxBaseValue, in place. With
    ''' the flag False and a converter set, each value is converted to base for the check only; the
    ''' list keeps its own numbers. Nothing or an empty list is left alone.
    ''' </summary>
    Private Sub RemoveInvalidBaseValues(ByRef values As List(Of Double), Optional ByVal validatedInDisplayUnit As Boolean = False)
        If values Is Nothing OrElse Not values.Any() Then Return

        ' Walks from the end so RemoveAt does not shift entries not yet visited; with range 0 to
        ' 10, [-1, 5, 12] becomes [5].
        Dim i As Integer = values.Count - 1
        While i >= 0
            Dim value As Double = values(i)

            Dim basevalue As Double = If(unit_converter Is Nothing OrElse validatedInDisplayUnit, value, unit_converter.ConvertToBase(value))
            If basevalue < MinBaseValue OrElse basevalue > MaxBaseValue Then values.RemoveAt(i)
            i -= 1
        End While

    End Sub

    ''' <summary>
    ''' Update the diaplayValues
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDisplayValues()
        ' Rebuilds DisplayValues from BaseValues in the same order, through ConvertFromBase when a
        ' converter exists, and always ends by redrawing the text box.
        If p_display_values Is Nothing Then p_display_values = New List(Of Double)

        p_display_values.Clear()
        ' BaseValues never returns Nothing, so this branch handles an empty list, which empties
        ' the text box.
        If Me.BaseValues Is Nothing OrElse Me.BaseValues.Count <= 0 Then
            UpdateTextBoxDisplay()
            Return
        End If

        If Me.DisplayValues IsNot Nothing Then
            For Each value As Double In Me.BaseValues
                If unit_converter IsNot Nothing Then
                    p_display_values.Add(unit_converter.ConvertFromBase(value))
                Else : p_display_values.Add(value)
                End If
            Next
        End If
        UpdateTextBoxDisplay()
    End Sub
    ''' <summary>
    ''' Rebuild the BaseValues from the display values and sort them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SortArray()
        ' Inverse of UpdateDisplayValues. Clamping afterwards rebuilds DisplayValues and the text
        ' from the result, so typed text comes back sorted and reformatted in the display unit.
        If Me.p_base_values Is Nothing Then p_base_values = New List(Of Double)

        p_base_values.Clear()
        If Me.DisplayValues IsNot Nothing AndAlso Me.DisplayValues.Count > 0 Then
            For Each value As Double In Me.DisplayValues
                If unit_converter IsNot Nothing Then
                    p_base_values.Add(unit_converter.ConvertToBase(value))
                Else : p_base_values.Add(value)
                End If
            Next
        End If

        SortBaseValues()
        Clamp_BaseValues()
    End Sub


    ''' <summary>
    ''' Update the textbox based on the display values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTextBoxDisplay()
        Dim sl As New List(Of String)()
        If Me.DisplayValues Is Nothing OrElse Me.DisplayValues.Count = 0 Then
            ' With no values the box is emptied and no previous text is kept.
            input_textbox.Clear()
            Me.value_previously_input = Nothing
            Return
        End If

        For Each value As Double In Me.DisplayValues
            ' Joined below with the delimiter plus a space, so three values with ";" read "a; b;
            ' c"; FilterWhiteSpace strips those spaces again when parsing.
            Dim formatted = DoubleExtensions.FormatDecimal(value, Me.DisplayedDigits, Me.DisplayTrailingZeros)
            sl.Add(formatted)
        Next

        input_textbox.Text = String.Join(String.Format("{0} ", Me.Delimiter), sl.ToArray()).ToString()
        ' Lets OnValidating tell text the user has not touched from new input.
        Me.value_previously_input = input_textbox.Text

    End Sub

    ''' <summary>
    ''' Change the pushbutton placement based on the panel size and amount of decimals
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AdjustPushButtonPlacement()
        ' Reserves a 30-pixel strip on the left when the button is shown or space is kept for it.
        ' In a 200-pixel control the input panel then sits at x 30 and is 170 wide; otherwise it
        ' fills all 200.
        If Not (Me.LeaveSpaceForPushButton OrElse Me.ShowPushButton) Then
            PanelDoubleInput.Location = New Point(0, PanelDoubleInput.Location.Y)
            PanelDoubleInput.Width = Me.Width
            Return
        End If

        PanelDoubleInput.Location = New Point(30, PanelDoubleInput.Location.Y)
        PanelDoubleInput.Width = Me.Width - 30
    End Sub

    ''' <summary>
    ''' Handles the sorting
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SortBaseValues()
        ' Sorts in place, descending by swapping the comparison's operands; none keeps the order
        ' in which values arrived.
        If Me.SortValue = SortValues.none Then Return
        If Me.BaseValues Is Nothing Then Return

        Me.BaseValues.Sort(Function([in] As Double, [out] As Double) If(Me.SortValue = SortValues.ascending, [in].CompareTo([out]), [out].CompareTo([in])))
    End Sub
#End Region

#Region "Validation"

    Private Sub Input_textbox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles input_textbox.GotFocus
        ' Snapshot for ValueChangedByUser; gaining focus also ends the suppression set by
        ' DisplayUnit.
        text_on_focus = input_textbox.Text
        Me.SomethingIsHappening = False
    End Sub

    ''' <summary>
    ''' VB string comparison treats Nothing as empty, so before the first focus this is True only
    ''' for non-empty text.
    ''' </summary>
    Public Function ValueChangedByUser() As Boolean
        Return text_on_focus <> input_textbox.Text
    End Function

    Private Function FilterWhiteSpace(ByVal text As String) As String
        ' Removes every whitespace character, so "1; 2" becomes "1;2" and "1 000" becomes "1000"
        ' before splitting.
        Return New String(text.Where(Function(c) Not Char.IsWhiteSpace(c)).ToArray())
    End Function

    ''' <summary>
    ''' Update the display values
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
        ' The event is never cancelled, so unparsable input never keeps focus in the control.
        If Me.SomethingIsHappening Then Return
        ' Non-blank text identical to what was last rendered or accepted has nothing new to parse.
        If Not String.IsNullOrWhiteSpace(input_textbox.Text) AndAlso String.Equals(Me.value_previously_input, input_textbox.Text) Then Return

        ' Blank input under PreviousValue redraws the text from the unchanged base values instead
        ' of clearing them.
        If Me.WhenUserEntersEmptyValue = EmptyStateValue.PreviousValue AndAlso String.IsNullOrWhiteSpace(input_textbox.Text) Then
            UpdateDisplayValues()
            Return
        End If

        ' The base values stay untouched until SortArray, so the early return below can still
        ' restore them.
        Me.DisplayValues.Clear()

        Dim splitted As String() = If(Not String.IsNullOrWhiteSpace(input_textbox.Text), FilterWhiteSpace(input_textbox.Text).Split(New Char() {Me.Delimiter}), Nothing)

        If splitted IsNot Nothing AndAlso splitted.Count > 0 Then
            For Each s As String In splitted
                Dim value = Double.NaN
                ' Tokens rejected by Double.TryParse under the current culture are dropped
                ' silently, including empty ones: "1;x;;3;" gives 1 and 3.
                If Double.TryParse(s, value) Then
                    Me.DisplayValues.Add(value)
                End If
            Next
        End If

        Dim values As List(Of Double) = Me.DisplayValues
        ' These are display-unit numbers, so False makes the range check convert each to base
        ' first.
        RemoveInvalidBaseValues(values, False)

        ' If nothing valid remains under PreviousValue, the old values are redrawn and nothing is
        ' stored.
        If Me.DisplayValues.Count = 0 AndAlso Me.WhenUserEntersEmptyValue = EmptyStateValue.PreviousValue Then
            UpdateDisplayValues()
            Return
        End If

        ' Under EmptyList an empty result stores an empty list.
        SortArray()
        Me.value_previously_input = Me.input_textbox.Text
        ' Raised even when the parsed values equal the old ones.
        Me.OnPropertyChanged(PI_BASE_VALUES)
    End Sub

#End Region

#Region "Unit"
    ''' <summary>
    ''' Update the Unit object with the new value and update the GUI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AbstractUnitSelectorControl1_UnitSelected(ByVal sender As Object, ByVal e As AbstractUnitSelectorControl.UnitSelectedEventArg)
        ' The label is also set here because the DisplayUnit setter returns early when the same
        ' unit is picked again.
        Me.DisplayUnit = e.UnitIndex
        unitsLabel.Text = unit_converter.getName(e.UnitIndex)
        DropDownButton.Expanded = False
    End Sub

    ''' <summary>
    ''' Update the dropdown with the latest values
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DropDownButton_PopupOpen(ByVal sender As Object, ByVal e As EventArgs)
        ' Gives the selector a fresh converter copy and a sample value: the first base value,
        ' which after sorting is the smallest or largest, or 0 when empty.
        Dim current_sel As AbstractUnitSelectorControl = TryCast(Me.DropDownControlContainer.Control, AbstractUnitSelectorControl)

        Dim val As Double = If(Me.BaseValues Is Nothing OrElse Me.BaseValues.Count = 0, 0, Me.BaseValues.First())

        If current_sel IsNot Nothing AndAlso Me.unit_converter IsNot Nothing Then
            current_sel.UpdateValues(Me.unit_converter.Clone(), val)
        End If
    End Sub

#End Region

#Region "Push Button"

    Private Sub PushButton_Clicked(ByVal sender As Object, ByVal e As EventArgs) Handles PushButton.Click
        ' The editor takes List(Of Object), so the base values are boxed into a new list and the
        ' control's own list is not handed out.
        Dim vals As New List(Of Object)

        If Me.BaseValues IsNot Nothing Then
            For Each val As Double In Me.BaseValues
                vals.Add(val)
            Next
        End If

        ' Me.UnitConverter passes a clone, so the editor cannot change this control's unit.
        Dim form As New MultiValueEditForm(vals, GetType(Double), Me.UnitConverter, Me.DisplayedDigits, Me.DisplayTrailingZeros, Me.SortValue)
        form.ShowDialog(Me.ParentForm)
        Dim res = form.Output
        Dim doubleres = CType(res, List(Of Double))
        ' True checks the returned numbers as base values, dropping any outside Min/MaxBaseValue;
        ' a Nothing output is left alone.
        RemoveInvalidBaseValues(doubleres, True)
        res = doubleres

        ' Applied only on OK, and an empty result only under EmptyList. Assigning a new list runs
        ' the BaseValues setter's sort, clamp and notification.
        If form.DialogResult = DialogResult.OK AndAlso ((res IsNot Nothing AndAlso res.Count > 0) OrElse Me.WhenUserEntersEmptyValue = EmptyStateValue.EmptyList) Then
            Me.BaseValues = CType(res, List(Of Double))
        End If
        ' A form shown with ShowDialog is not disposed on closing, so it is disposed here after
        ' its Output has been read.
        form.Dispose()
    End Sub
#End Region

#Region "Key Handlers"
    Private Sub IsControlDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles input_textbox.KeyDown
        ' Enter runs the same parse as leaving the control, committing values without moving
        ' focus, under the same skip rules.
        If e.KeyCode = Keys.Enter Then
            OnValidating(New System.ComponentModel.CancelEventArgs)
        End If

    End Sub
#End Region

End Class
