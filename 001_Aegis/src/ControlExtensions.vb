' Helpers for WinForms controls: adding data bindings to a model, pushing display settings
' (decimal digits, unit selectors, trailing zeros, base units) down a control tree, forcing handle
' creation, and setting up unit-aware controls. Each display setter applies its setting to the
' given control when it implements the matching interface, then recurses into every child in
' Controls, so a call on a form also reaches nested panels. The Initialize overloads give each
' unit-aware control its own clone of the converter, then set the digits and, when supported, a
' default unit.
Imports CalteNor
Imports UUBase.Common.Databinding
Imports UUBase.Common.Math.Units

Public Module ControlExtensions

    ''' <summary>
    ''' Adds one binding from ctrl_property to model_property. A missing control, missing model or
    ''' blank property name makes it return without doing anything. With clear_bindings left True,
    ''' every existing binding on the control is removed first, not just the one for ctrl_property.
    ''' </summary>
    Public Sub CreateNewBinding(ctrl As Control,
                                ctrl_property As String,
                                model As Object,
                                model_property As String,
                                Optional update As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged,
                                Optional formatting_enabled As Boolean = True,
                                Optional clear_bindings As Boolean = True)
        If ctrl Is Nothing Then Return
        If model Is Nothing OrElse String.IsNullOrWhiteSpace(ctrl_property) OrElse String.IsNullOrWhiteSpace(model_property) Then Return
        If clear_bindings Then ctrl.DataBindings.Clear()
        ctrl.DataBindings.Add(New Binding(ctrl_property, model, model_property, formatting_enabled, update))
    End Sub

    ''' <summary>
    ''' Uses the same guards and clearing as CreateNewBinding but adds a NegateBinding, and passes
    ''' it no update mode or formatting flag.
    ''' </summary>
    Public Sub CreateNewNegatedBinding(ctrl As Control,
                                       ctrl_property As String,
                                       model As Object,
                                       model_property As String,
                                       Optional clear_bindings As Boolean = True)
        If ctrl Is Nothing Then Return
        If model Is Nothing OrElse String.IsNullOrWhiteSpace(ctrl_property) OrElse String.IsNullOrWhiteSpace(model_property) Then Return
        If clear_bindings Then ctrl.DataBindings.Clear()
        ctrl.DataBindings.Add(New NegateBinding(ctrl_property, model, model_property))
    End Sub

    Public Sub ChangeNumberOfDecimals(parent_control As Control, digits As Integer)
        ' The range 0 to 15 is checked before the null check, so an out-of-range digit count is
        ' reported even when parent_control is Nothing.
        If digits < 0 Then Throw New ArgumentException("The number of digits must not be negative.")
        If digits > 15 Then Throw New ArgumentException("The number of digits must not exceed 15.")
        If parent_control Is Nothing Then Throw New ArgumentException("The parent control must be set.")
        If TypeOf parent_control Is IDisplayDecimals Then
            CType(parent_control, IDisplayDecimals).DisplayedDigits = digits
        End If
        ' The walk is depth-first, with the parent updated before its children, so every nested
        ' container is reached, e.g. a form holding a panel holding a unit box.
        For Each child As Object In parent_control.Controls
            If TypeOf child Is Control Then ChangeNumberOfDecimals(CType(child, Control), digits)
        Next
    End Sub

    Public Sub ShowUnitSelectors(parent_control As Control, display As Boolean)
        If parent_control Is Nothing Then Throw New ArgumentException("The parent control must be set.")
        ' A control that implements IProdiveUnitSelection falls into one of three cases. If it
        ' also has units but its converter yields no typed selector control, the selector is
        ' hidden. If it has no units or no converter, the selector is hidden too. Only otherwise
        ' does it follow display, so ShowUnitSelectors(form, True) still leaves such selectors
        ' hidden.
        If TypeOf parent_control Is IProdiveUnitSelection AndAlso
           TypeOf parent_control Is IDisplayDecimalsWithUnits AndAlso
           AbstractUnitSelectorControl.GetTypedUnitSelectorControl(CType(parent_control, IDisplayDecimalsWithUnits).UnitConverter) Is Nothing Then
            CType(parent_control, IProdiveUnitSelection).DisplayUnitSelector = False
        ElseIf TypeOf parent_control Is IProdiveUnitSelection AndAlso
               (Not TypeOf parent_control Is IDisplayDecimalsWithUnits OrElse
                CType(parent_control, IDisplayDecimalsWithUnits).UnitConverter Is Nothing) Then
            CType(parent_control, IProdiveUnitSelection).DisplayUnitSelector = False
        ElseIf TypeOf parent_control Is IProdiveUnitSelection Then
            CType(parent_control, IProdiveUnitSelection).DisplayUnitSelector = display
        End If
        ' Controls that do not implement IProdiveUnitSelection are left unchanged, but their
        ' children are still searched.
        For Each child As Object In parent_control.Controls
            If TypeOf child Is Control Then ShowUnitSelectors(CType(child, Control), display)
        Next
    End Sub

    Public Sub ShowTrailingZeros(parent_control As Control, display As Boolean)
        If parent_control Is Nothing Then Throw New ArgumentException("The parent control must be set.")
        If TypeOf parent_control Is IDisplayDecimals Then
            CType(parent_control, IDisplayDecimals).DisplayTrailingZeros = display
        End If
        For Each child As Object In parent_control.Controls
            If TypeOf child Is Control Then ShowTrailingZeros(CType(child, Control), display)
        Next
    End Sub

    Public Sub DisplayBaseUnits(parent_control As Control, display_base_units As Boolean)
        If parent_control Is Nothing Then Throw New ArgumentException("The parent control must be set.")
        If TypeOf parent_control Is IDisplayDecimalsWithBasicUnits Then
            CType(parent_control, IDisplayDecimalsWithBasicUnits).DisplayBaseUnits = display_base_units
        End If
        For Each child As Object In parent_control.Controls
            If TypeOf child Is Control Then DisplayBaseUnits(CType(child, Control), display_base_units)
        Next
    End Sub

    Public Sub InitializeHandlersForAllChildControls(parent_control As Control)
        If parent_control Is Nothing Then Throw New ArgumentException("The parent control must be set.")
        For Each child As Control In parent_control.Controls
            ' Reading Handle makes WinForms create the child's window handle if it does not exist
            ' yet, and the value itself is not needed. Only direct children are visited, not
            ' grandchildren.
            Dim handle As IntPtr = child.Handle
        Next
    End Sub

    ''' <summary>
    ''' Controls that do not implement IDisplayDecimalsWithUnits are skipped silently. unitConverter
    ''' is cloned without a Nothing check, so it must be set.
    ''' </summary>
    Public Sub Initialize(control As Control,
                          unitConverter As UnitConverter,
                          default_metric_unit As Integer,
                          default_imperial_unit As Integer,
                          displayBaseUnits As Boolean,
                          digits As Integer)
        If control Is Nothing Then Return
        If Not TypeOf control Is IDisplayDecimalsWithUnits Then Return
        Dim unit_ctrl As IDisplayDecimalsWithUnits = CType(control, IDisplayDecimalsWithUnits)
        ' The control receives a clone rather than the caller's converter instance.
        unit_ctrl.UnitConverter = unitConverter.Clone()
        unit_ctrl.DisplayedDigits = digits
        Dim default_unit_ctrl As IDefineOneDefaultUnit = TryCast(control, IDefineOneDefaultUnit)
        If default_unit_ctrl Is Nothing Then Return
        ' A True displayBaseUnits picks default_metric_unit and False picks default_imperial_unit;
        ' e.g. metric 3 and imperial 7 with True sets DefaultUnit to 3.
        default_unit_ctrl.DefaultUnit = If(displayBaseUnits, default_metric_unit, default_imperial_unit)
    End Sub

    ''' <summary>
    ''' Works like the overload above, but takes one default unit and uses it as given.
    ''' </summary>
    Public Sub Initialize(control As Control,
                          unitConverter As UnitConverter,
                          default_unit As Integer,
                          digits As Integer)
        If control Is Nothing Then Return
        If Not TypeOf control Is IDisplayDecimalsWithUnits Then Return
        Dim unit_ctrl As IDisplayDecimalsWithUnits = CType(control, IDisplayDecimalsWithUnits)
        unit_ctrl.UnitConverter = unitConverter.Clone()
        unit_ctrl.DisplayedDigits = digits
        Dim default_unit_ctrl As IDefineOneDefaultUnit = TryCast(control, IDefineOneDefaultUnit)
        If default_unit_ctrl Is Nothing Then Return
        default_unit_ctrl.DefaultUnit = default_unit
    End Sub

    Public Sub Initialize(controls As Control(),
                          unitConverter As UnitConverter,
                          default_metric_unit As Integer,
                          default_imperial_unit As Integer,
                          displayBaseUnits As Boolean,
                          digits As Integer)
        If controls Is Nothing Then Return
        For Each ctrl_item As Control In controls
            ' The converter is cloned here and again inside the single-control overload, and
            ' Nothing entries in the array are skipped there.
            Initialize(ctrl_item, unitConverter.Clone(), default_metric_unit, default_imperial_unit, displayBaseUnits, digits)
        Next
    End Sub

    Public Sub Initialize(controls As Control(),
                          unitConverter As UnitConverter,
                          default_unit As Integer,
                          digits As Integer)
        If controls Is Nothing Then Return
        For Each ctrl_item As Control In controls
            ' Each array entry gets its own clone, and Nothing entries are skipped by the
            ' single-control overload.
            Initialize(ctrl_item, unitConverter.Clone(), default_unit, digits)
        Next
    End Sub

End Module
