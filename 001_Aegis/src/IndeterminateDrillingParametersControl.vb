' Edits one or more DrillingParameters sets at once in a Windows Forms control. Setting
' SelectedDrillingParameters, Drill or DisplayBaseUnits calls UpdateControl. UpdateControl fills
' each input with the value every selected set shares, or with a "no common value" state where
' they differ, and it clears pending edits. Event handlers then record user edits by property name
' in paramChanges through RegisterParameterValueChange and raise ParametersChanged. The caller
' applies the recorded edits to a parameters object with ApplyChanges, which writes them by
' reflection, while the doUpdate flag keeps the control's own refresh writes from being recorded
' as edits.
Imports CalteNor
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.BindingComponents
Imports UUBase.RingGeneration
Imports Aegis.My.Resources

''' <summary>
''' Drill parameters control
''' </summary>
''' <remarks></remarks>
Public Class IndeterminateDrillingParametersControl

    Implements INotifyPropertyChanged

#Region " Events "
    ''' <summary>
    ''' Raised whenever an edit is recorded under a new property name, or with a value that differs
    ''' from the one already pending. It carries no detail, so listeners call ApplyChanges to pick
    ''' up the edits.
    ''' </summary>
    Public Event ParametersChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region " Fields "
    ''' <summary>
    ''' Pending edits keyed by DrillingParameters property name, each holding the new value as a
    ''' boxed object. A key appears once however often its input changes, and every UpdateControl
    ''' run empties the whole map.
    ''' </summary>
    Private paramChanges As New Dictionary(Of String, Object)
    ''' <summary>
    ''' False while UpdateControl writes into the inputs, and before the first refresh. This stops
    ''' the change events those writes fire from being recorded as user edits.
    ''' </summary>
    Private doUpdate As Boolean

#Region " Properties "
    ''' <summary>
    ''' Names passed in PropertyChanged by the matching setter; each equals its property's name.
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    ''' <summary>
    ''' When true, the unit textboxes show base units and the hole diameter list shows the stored
    ''' numbers. When false, diameters are shown converted from meters to millimeters.
    ''' </summary>
    Private _displayBaseUnits As Boolean

    Public Const SELECTED_DRILLING_PARAMETERS_PROPERTY_IDENTIFIER As String = "SelectedDrillingParameters"
    Private _selectedDrillingParameters As IEnumerable(Of DrillingParameters)

    Public Const DRILL_PROPERTY_IDENTIFIER As String = "Drill"
    Private _drill As DrillRig

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Const OFFSET_LINE_SPECIFIED_PROPERTY_IDENTIFIER As String = "OffsetLineSpecified"
    Private _offsetLineSpecified As Boolean

#End Region
#End Region

#Region " Methods "

    ''' <summary>
    ''' Updates the control with selected drill rig parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateControl()
        ' Pending edits are dropped on every refresh, so changing the selection, the rig or the
        ' unit flag discards edits not yet applied.
        paramChanges.Clear()
        doUpdate = False

        ' NaN, Indeterminate and the sentinel -9999 stand for "no common value". They stay in
        ' place when the selection is empty or when the selected sets disagree on that property.
        Dim spacing As Double = Double.NaN
        Dim holeDiameter As Double = Double.NaN
        Dim minAngleDegrees As Double = Double.NaN
        Dim maxAngleDegrees As Double = Double.NaN
        Dim rotationDegrees As Double = Double.NaN
        Dim minCollarSpacing As Double = Double.NaN
        Dim minHoleLength As Double = Double.NaN
        Dim maxHoleLength As Double = Double.NaN
        Dim useInterval As CheckState = CheckState.Indeterminate
        Dim useOffsetLine As CheckState = CheckState.Indeterminate
        Dim intervalWidth As Double = Double.NaN
        Dim intervalOffset As Double = Double.NaN
        Dim offsetToContact As Double = Double.NaN
        Dim parallelHoles As CheckState = CheckState.Indeterminate
        Dim ignoreContacts As CheckState = CheckState.Indeterminate
        Dim extendToBreakthrough As CheckState = CheckState.Indeterminate
        Dim alignDrillRegionWithReferencePoint As CheckState = CheckState.Indeterminate
        Dim dicingParameter As Integer = -9999

        ' Count enumerates the sequence. With nothing selected, the whole control is disabled and
        ' every input gets its "no common value" state.
        If Not _selectedDrillingParameters Is Nothing AndAlso _selectedDrillingParameters.Count > 0 Then
            Me.Enabled = True

            ' Each property is taken from the first set only when every selected set holds the
            ' same value. For example, spacings 2.5 and 2.5 give 2.5, while 2.5 and 3.0 leave NaN.
            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.Spacing)) Then
                spacing = _selectedDrillingParameters(0).Spacing
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.HoleDiameter)) Then
                holeDiameter = _selectedDrillingParameters(0).HoleDiameter
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.MinAngleDegrees)) Then
                minAngleDegrees = _selectedDrillingParameters(0).MinAngleDegrees
            End If
            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.MaxAngleDegrees)) Then
                maxAngleDegrees = _selectedDrillingParameters(0).MaxAngleDegrees
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.RotationDegrees)) Then
                rotationDegrees = _selectedDrillingParameters(0).RotationDegrees
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.MinCollarSpacing)) Then
                minCollarSpacing = _selectedDrillingParameters(0).MinCollarSpacing
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.MinHoleLength)) Then
                minHoleLength = _selectedDrillingParameters(0).MinHoleLength
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.MaxHoleLength)) Then
                maxHoleLength = _selectedDrillingParameters(0).MaxHoleLength
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.UseInterval)) Then
                ' Booleans map to Checked or Unchecked so that a mixed selection can show the
                ' Indeterminate third state.
                useInterval = If(_selectedDrillingParameters(0).UseInterval, CheckState.Checked, CheckState.Unchecked)
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.UseOffsetLine)) Then
                useOffsetLine = If(_selectedDrillingParameters(0).UseOffsetLine, CheckState.Checked, CheckState.Unchecked)
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.OffsetToContact)) Then
                offsetToContact = _selectedDrillingParameters(0).OffsetToContact
            End If
            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.IntervalWidth)) Then
                intervalWidth = _selectedDrillingParameters(0).IntervalWidth
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.IntervalOffset)) Then
                intervalOffset = _selectedDrillingParameters(0).IntervalOffset
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.ParallelHoles)) Then
                parallelHoles = If(_selectedDrillingParameters(0).ParallelHoles, CheckState.Checked, CheckState.Unchecked)
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.IgnoreContacts)) Then
                ignoreContacts = If(_selectedDrillingParameters(0).IgnoreContacts, CheckState.Checked, CheckState.Unchecked)
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.ExtendToBreakthrough)) Then
                extendToBreakthrough = If(_selectedDrillingParameters(0).ExtendToBreakthrough, CheckState.Checked, CheckState.Unchecked)
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.DicingParameter)) Then
                dicingParameter = _selectedDrillingParameters(0).DicingParameter
            End If

            If PropertyEqualsForAllSelected(NameOf(DrillingParameters.IsDrillRegionAlignedReferencePoint)) Then
                alignDrillRegionWithReferencePoint = If(_selectedDrillingParameters(0).IsDrillRegionAlignedReferencePoint, CheckState.Checked, CheckState.Unchecked)
            End If
        Else
            Me.Enabled = False
        End If

        toeSpacingUnitNumericDisplayTextbox.Value = spacing

        minAngleUnitNumericDisplayTextbox.Value = minAngleDegrees
        maxAngleUnitNumericDisplayTextbox.Value = maxAngleDegrees
        rotationUnitNumericDisplayTextbox.Value = rotationDegrees

        minCollarSpacingUnitNumericDisplayTextbox.Value = minCollarSpacing
        minHoleLengthUnitNumericDisplayTextbox.Value = minHoleLength
        maxHoleLengthUnitNumericDisplayTextbox.Value = maxHoleLength

        IntervalCheckedGroupBox.CheckBox.CheckState = useInterval
        ' An Indeterminate offset-line state leaves both radio buttons unchecked, since a radio
        ' pair has no third state.
        offsetLineRadioButton.Checked = (useOffsetLine = CheckState.Checked)
        explicitOffsetRadioButton.Checked = (useOffsetLine = CheckState.Unchecked)

        intervalWidthUnitNumericDisplayTextbox.Value = intervalWidth
        intervalOffsetUnitNumericDisplayTextbox.Value = intervalOffset
        contactOffsetUnitNumericDisplayTextbox.Value = offsetToContact

        parallelHolesCheckBox.CheckState = parallelHoles
        ignoreContactsCheckBox.CheckState = ignoreContacts
        extendToBreakthroughCheckBox.CheckState = extendToBreakthrough
        chkAlignDrillRegionToReferencePoint.CheckState = alignDrillRegionWithReferencePoint

        ' Dicing values 0, 1 and -1 select odd, even and no stagger. The sentinel -9999 matches
        ' none of them, so a mixed selection leaves all three buttons unchecked.
        oddStaggerRadioButton.Checked = (dicingParameter = 0)
        evenStaggerRadioButton.Checked = (dicingParameter = 1)
        noStaggerRadioButton.Checked = (dicingParameter = -1)

        ' The label text is picked from the two unit resources by the display flag alone.
        holeDiameterLabel.Text = If(_displayBaseUnits, My.Resources.UI_Strings.str_mm, My.Resources.UI_Strings.str_in)

        ' The list is unbound first so that it is rebuilt from scratch for the current rig and
        ' unit flag, and it stays empty when no rig is set.
        holeDiameterSandComboControl.DataSource = Nothing
        If Not _drill Is Nothing Then
            ' Each available diameter becomes an entry whose Value is the stored number. Its
            ' Display is either that number or, outside base units, the number converted from
            ' meters to millimeters and formatted with the str_mm resource.
            Dim diameters As IEnumerable(Of ComboBoxDataView(Of Double)) = _drill.AvailableHoleDiameters.Select(
                Function(diameter As DrillRigHoleDiameter) New ComboBoxDataView(Of Double) With {
                    .Display = If(_displayBaseUnits, diameter.HoleDiameter.ToString, Length.Convert(diameter.HoleDiameter, Length.Unit.Meter, Length.Unit.Millimeter).ToString(My.Resources.UI_Strings.str_mm)),
                    .Value = diameter.HoleDiameter
                })

            ' DisplayMember and ValueMember are set before DataSource so the binding uses the
            ' Display and Value properties of ComboBoxDataView.
            holeDiameterSandComboControl.DisplayMember = "Display"
            holeDiameterSandComboControl.ValueMember = "Value"
            holeDiameterSandComboControl.EnableResizableDropDown = True
            holeDiameterSandComboControl.DataSource = diameters.ToList()
            holeDiameterSandComboControl.AdjustDropDownWidth()

            ' A selection with mixed diameters does not assign SelectedValue, leaving the combo's
            ' selection as the binding sets it.
            If Not Double.IsNaN(holeDiameter) Then
                holeDiameterSandComboControl.SelectedValue = holeDiameter
            End If

            If Not _selectedDrillingParameters Is Nothing Then
                If _selectedDrillingParameters.Count > 0 Then
                    ' The maximum hole length input is limited to the rig's maximum. The first
                    ' selected set's MaxHoleLength is lowered to that maximum directly, without
                    ' going through paramChanges.
                    maxHoleLengthUnitNumericDisplayTextbox.MinMaxCompare.MaximumValue = _drill.MaximumHoleLength

                    If _selectedDrillingParameters(0).MaxHoleLength > Drill.MaximumHoleLength Then
                        _selectedDrillingParameters(0).MaxHoleLength = _drill.MaximumHoleLength
                    End If
                End If
            End If
        End If

        ' Only from here on do the change events of the inputs record edits.
        doUpdate = True
    End Sub

    ''' <summary>
    ''' Determines whether or not all selected drill parameters' <paramref name="propertyName"/> are equal
    ''' </summary>
    ''' <param name="propertyName">Name of a property of the <see cref="DrillingParameters"/> object of the selected drill parameters</param>
    ''' <returns>True if the <paramref name="propertyName"/> of all selected drill parameters are equal, false otherwise</returns>
    ''' <remarks></remarks>
    Private Function PropertyEqualsForAllSelected(propertyName As String) As Boolean
        Dim pi As Reflection.PropertyInfo
        Dim value As Object

        ' Looks the property up by name through reflection, so propertyName must name a public
        ' property of DrillingParameters. The selection must hold at least one set, because the
        ' first set gives the reference value.
        pi = GetType(DrillingParameters).GetProperty(propertyName)
        value = pi.GetValue(_selectedDrillingParameters(0), Nothing)
        For Each tmpParams As DrillingParameters In _selectedDrillingParameters
            ' Comparison uses Object.Equals on boxed values, so Doubles compare by value and two
            ' NaN values count as equal, while a property value of Nothing would throw. The loop
            ' also compares the first set with itself, so a single selected set always yields
            ' True.
            If pi.GetValue(tmpParams, Nothing).Equals(value) = False Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Applies changed property values on the <paramref name="parameters"/>
    ''' </summary>
    ''' <param name="parameters"></param>
    ''' <returns>True if changes have been applied, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function ApplyChanges(parameters As DrillingParameters) As Boolean
        Dim hasValueChanged As Boolean
        Dim pi As Reflection.PropertyInfo

        ' Edits are written to the given object one property at a time, and paramChanges is not
        ' cleared, so the same edits can be applied to each selected set in turn. Example: with
        ' Spacing 3.0 pending, an object already at 3.0 is skipped, one at 2.5 is set to 3.0, and
        ' the function returns True.
        hasValueChanged = False
        For Each change As KeyValuePair(Of String, Object) In paramChanges
            pi = GetType(DrillingParameters).GetProperty(change.Key)

            ' Only properties whose current value differs are written, so the return value reports
            ' real changes rather than the number of pending edits. A current value of Nothing
            ' would throw here.
            If pi.GetValue(parameters, Nothing).Equals(change.Value) = False Then
                pi.SetValue(parameters, change.Value, Nothing)
                hasValueChanged = True
            End If
        Next

        Return hasValueChanged
    End Function

    ''' <summary>
    ''' Registers a <paramref name="paramName"/> whose <paramref name="value"/> has changed
    ''' </summary>
    ''' <param name="paramName">Name of the <see cref="UUBase.RingGeneration.DrillingParameters"/> property.</param>
    ''' <param name="value">New value for the property <paramref name="paramName"/> of the <see cref="_selectedDrillingParameters"/></param>
    ''' <remarks></remarks>
    Private Sub RegisterParameterValueChange(ByVal paramName As String, ByVal value As Object)
        ' Nothing is recorded while doUpdate is False, which covers the writes made by
        ' UpdateControl.
        If doUpdate = True Then
            ' A first edit of a property always records and notifies. A later edit notifies only
            ' if its value differs from the pending one, so checking then unchecking a box raises
            ' ParametersChanged twice, while validating an unchanged textbox twice raises it once.
            If paramChanges.ContainsKey(paramName) = False Then
                paramChanges.Add(paramName, value)
                RaiseEvent ParametersChanged(Me, New EventArgs)
            Else
                If paramChanges Is Nothing OrElse Not paramChanges(paramName).Equals(value) Then
                    paramChanges(paramName) = value
                    RaiseEvent ParametersChanged(Me, New EventArgs)
                End If
            End If
        End If
    End Sub
#End Region

#Region " Event Handler "

    Private Sub OnHoleDiameterComboSelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles _
        holeDiameterSandComboControl.SelectionChangeCommitted

        ' SelectionChangeCommitted fires for user picks rather than for the SelectedValue
        ' assignment in UpdateControl. A pick with no value records nothing.
        If Not holeDiameterSandComboControl.SelectedValue Is Nothing Then
            RegisterParameterValueChange(NameOf(DrillingParameters.HoleDiameter), DirectCast(holeDiameterSandComboControl.SelectedValue, Double))
        End If
    End Sub

#End Region

#Region " Accessors "
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            ' Returning early on an unchanged value avoids a refresh that would discard pending
            ' edits.
            If _displayBaseUnits = value Then
                Exit Property
            End If

            _displayBaseUnits = value

            ' The flag is pushed into the seven length inputs, while the angle and rotation inputs
            ' are left out of the list.
            For Each unitDisplay As IUnitDisplay In New IUnitDisplay() {
                toeSpacingUnitNumericDisplayTextbox,
                minCollarSpacingUnitNumericDisplayTextbox,
                minHoleLengthUnitNumericDisplayTextbox,
                maxHoleLengthUnitNumericDisplayTextbox,
                intervalWidthUnitNumericDisplayTextbox,
                intervalOffsetUnitNumericDisplayTextbox,
                contactOffsetUnitNumericDisplayTextbox}

                unitDisplay.DisplayBaseUnits = _displayBaseUnits
            Next unitDisplay

            ' The refresh rebuilds the diameter list with display strings for the new unit flag.
            UpdateControl()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
        End Set
    End Property


    <System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedDrillingParameters As IEnumerable(Of DrillingParameters)
        Get
            Return _selectedDrillingParameters
        End Get
        Set(value As IEnumerable(Of DrillingParameters))
            ' Compared by reference, so assigning the same collection again after changing its
            ' contents does not refresh the inputs.
            If Not _selectedDrillingParameters Is value Then
                _selectedDrillingParameters = value

                UpdateControl()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SELECTED_DRILLING_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Drill rig of the machine which shall be operated on.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Drill As DrillRig
        Get
            Return _drill
        End Get
        Set(value As DrillRig)
            ' Compared by reference, as with the selection; a new rig rebuilds the diameter list
            ' and the hole length limit.
            If _drill Is value Then
                Exit Property
            Else
                _drill = value
                UpdateControl()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DRILL_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property OffsetLineSpecified As Boolean
        Get
            Return _offsetLineSpecified
        End Get
        Set(value As Boolean)
            If _offsetLineSpecified = value Then
                Exit Property
            Else
                _offsetLineSpecified = value
                ' The offset-line option is enabled from this flag only while the interval group
                ' is checked. Otherwise its enabled state is left alone until the group is checked
                ' again.
                If IntervalCheckedGroupBox.Checked Then
                    offsetLineRadioButton.Enabled = _offsetLineSpecified
                End If

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(OFFSET_LINE_SPECIFIED_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

    Private Sub IntervalCheckedGroupBox_CheckChanged(sender As Object, e As EventArgs) Handles IntervalCheckedGroupBox.CheckChanged
        ' Checking the interval group re-applies OffsetLineSpecified to the offset-line option,
        ' the same rule the OffsetLineSpecified setter keeps.
        If IntervalCheckedGroupBox.Checked = True Then
            offsetLineRadioButton.Enabled = _offsetLineSpecified
        End If

        ' The group's checked flag is recorded as UseInterval after the offset-line option's
        ' enabled state is updated.
        RegisterParameterValueChange(NameOf(DrillingParameters.UseInterval), IntervalCheckedGroupBox.Checked)
    End Sub

    Private Sub parallelHolesCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles parallelHolesCheckBox.CheckedChanged
        RegisterParameterValueChange(NameOf(DrillingParameters.ParallelHoles), parallelHolesCheckBox.Checked)
    End Sub

    Private Sub dicingParameterRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles oddStaggerRadioButton.CheckedChanged, evenStaggerRadioButton.CheckedChanged, noStaggerRadioButton.CheckedChanged
        ' Derives the dicing value from whichever button is checked: even gives 1, odd gives 0,
        ' and anything else keeps -1. The handler runs for each button whose Checked flag flips,
        ' and a later run notifies only if the value differs from the pending one.
        Dim intValue As Integer = -1
        If evenStaggerRadioButton.Checked = True Then
            intValue = 1
        End If
        If oddStaggerRadioButton.Checked = True Then
            intValue = 0
        End If

        RegisterParameterValueChange(NameOf(DrillingParameters.DicingParameter), intValue)
    End Sub

    Private Sub ignoreContactsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ignoreContactsCheckBox.CheckedChanged
        ' Like the other check boxes, only the two-state Checked flag is recorded, never the
        ' Indeterminate display state.
        RegisterParameterValueChange(NameOf(DrillingParameters.IgnoreContacts), ignoreContactsCheckBox.Checked)
    End Sub

    Private Sub extendToBreakthroughCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles extendToBreakthroughCheckBox.CheckedChanged
        RegisterParameterValueChange(NameOf(DrillingParameters.ExtendToBreakthrough), extendToBreakthroughCheckBox.Checked)
    End Sub

    Private Sub chkAlignDrillRegionToReferencePoint_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlignDrillRegionToReferencePoint.CheckedChanged
        RegisterParameterValueChange(NameOf(DrillingParameters.IsDrillRegionAlignedReferencePoint), chkAlignDrillRegionToReferencePoint.Checked)
    End Sub

    Private Sub contactOffsetUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles contactOffsetUnitNumericDisplayTextbox.Validated
        ' Textbox values are recorded after the input passes validation, not on every keystroke.
        RegisterParameterValueChange(NameOf(DrillingParameters.OffsetToContact), contactOffsetUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub toeSpacingUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles toeSpacingUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.Spacing), toeSpacingUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub minAngleUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles minAngleUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.MinAngleDegrees), minAngleUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub maxAngleUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles maxAngleUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.MaxAngleDegrees), maxAngleUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub rotationUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles rotationUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.RotationDegrees), rotationUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub minCollarSpacingUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles minCollarSpacingUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.MinCollarSpacing), minCollarSpacingUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub minHoleLengthUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles minHoleLengthUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.MinHoleLength), minHoleLengthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub maxHoleLengthUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles maxHoleLengthUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.MaxHoleLength), maxHoleLengthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub offsetLineRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles offsetLineRadioButton.CheckedChanged, explicitOffsetRadioButton.CheckedChanged
        ' Both radio buttons route here, and the recorded value is whether the offset-line button
        ' is checked.
        RegisterParameterValueChange(NameOf(DrillingParameters.UseOffsetLine), offsetLineRadioButton.Checked)
    End Sub

    Private Sub intervalWidthUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles intervalWidthUnitNumericDisplayTextbox.Validated
        ' Interval width and offset are recorded on their own keys, independent of whether
        ' UseInterval is pending or set.
        RegisterParameterValueChange(NameOf(DrillingParameters.IntervalWidth), intervalWidthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub intervalOffsetUnitNumericDisplayTextbox_Leave(sender As Object, e As EventArgs) Handles intervalOffsetUnitNumericDisplayTextbox.Validated
        RegisterParameterValueChange(NameOf(DrillingParameters.IntervalOffset), intervalOffsetUnitNumericDisplayTextbox.Value)
    End Sub

End Class
