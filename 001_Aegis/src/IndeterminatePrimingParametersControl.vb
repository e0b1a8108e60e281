Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.RingGeneration
Imports UUBase.Data.Core
Imports CalteNor
Imports System.Reflection
Imports CalteNor.Common.BindingComponents
Imports UUBase.RingGeneration.Blast

''' <summary>
''' Shows only the values that every selected parameter shares, with mixed values left blank or
''' unchecked. User edits are held in _PendingChanges until ApplyChanges is called for each
''' parameter. Assigning the selection or either provider discards any edits that have not been
''' applied.
''' </summary>
Public Class IndeterminatePrimingParametersControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Event raised when parameters are changed from within this control
    ''' </summary>
    Public Event ParametersChanged(sender As Object, e As EventArgs)
#Region " Properties "

#Region " Parameters "

    ''' <summary>
    ''' Identifier for the SelectedPrimingParameters object when CopyProperty() is used with the Serialization to File method
    ''' </summary>
    ''' <remarks>Make sure this matches the property name</remarks>
    Public Const SELECTED_DRILLING_PARAMETERS_PROPERTY_IDENTIFIER = "SelectedPrimingParameters"
    Private _SelectedPrimingParameters As IEnumerable(Of PrimingParameters)
    ''' <summary>
    ''' The priming parameters currently being used or viewed by the control
    ''' </summary>
    ''' <value>
    ''' The priming parameters to be displayed
    ''' </value>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedPrimingParameters As IEnumerable(Of PrimingParameters)
        Get
            Return _SelectedPrimingParameters
        End Get
        Set(ByVal value As IEnumerable(Of PrimingParameters))
            ' This compares references only, so assigning the same collection again after changing
            ' its contents does not refresh the controls.
            If (_SelectedPrimingParameters IsNot value) Then
                _SelectedPrimingParameters = value
                ' PopulateControls clears _PendingChanges, so apply any pending edits before
                ' changing the selection.
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SELECTED_DRILLING_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER = "DisplayBaseUnits"
    Private _DisplayBaseUnits As Boolean
    ''' <summary>
    ''' Gets or sets a value indicating whether [display base units] for all child textboxes
    ''' </summary>
    ''' <value>
    '''   <c>true</c> if [display base units]; otherwise, <c>false</c>.
    ''' </value>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _DisplayBaseUnits <> value Then
                _DisplayBaseUnits = value

                ' update unit textboxes
                For Each box As UUBase.Common.Math.Units.IUnitDisplay In
                New UUBase.Common.Math.Units.IUnitDisplay() {maxPrimerSpacingUnitNumericDisplayTextbox, distanceToEndOfChargeUnitNumericDisplayTextbox, breakthroughDistanceUnitNumericDisplayTextbox}

                    ' Each box must also implement IBaseOrTargetUnit, or this cast throws.
                    CType(box, UUBase.Common.Math.Units.IBaseOrTargetUnit).DisplayBaseUnits = _DisplayBaseUnits
                Next ' box

                ' The fractional helper treats base units as metric. Changing units does not
                ' repopulate the controls.
                fractionalSpacingHelper.IsMetric = _DisplayBaseUnits

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#Region " Primers and Detonators "

    Public Const PRIMER_PROVIDER_PROPERTY_IDENTIFIER = "PrimerProvider"
    Private _PrimerProvider As IDisplayProvider(Of Primer)
    ''' <summary>
    ''' The list of available primers for this control
    ''' </summary>
    ''' <value>
    ''' The available primers
    ''' </value>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PrimerProvider As IDisplayProvider(Of Primer)
        Get
            Return _PrimerProvider
        End Get
        Set(value As IDisplayProvider(Of Primer))
            If (_PrimerProvider IsNot value) Then
                _PrimerProvider = value
                ' A new provider rebuilds the combo lists and also discards pending edits.
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PRIMER_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const DETONATOR_PROVIDER_PROPERTY_IDENTIFIER = "DetonatorProvider"
    Private _DetonatorProvider As IDisplayProvider(Of Detonator)
    ''' <summary>
    ''' The list of available detonators for this control
    ''' </summary>
    ''' <value>
    ''' The available detonators
    ''' </value>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DetonatorProvider As IDisplayProvider(Of Detonator)
        Get
            Return _DetonatorProvider
        End Get
        Set(value As IDisplayProvider(Of Detonator))
            If (_DetonatorProvider IsNot value) Then
                _DetonatorProvider = value
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DETONATOR_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

#End Region

#Region " Fields "

    ''' <summary>
    ''' Contains the values that need to be saved to the parameter
    ''' </summary>
    Private _PendingChanges As New Dictionary(Of String, Object)

    ''' <summary>
    ''' Indicates whether the control has completed initialization
    ''' </summary>
    Private _Initialized As Boolean

#End Region

#Region " Members "

    Private fractionalSpacingHelper As FractionalDistancePrimingHelper

#End Region

    ''' <summary>The control, its fractional spacing box joined to the helper that reads and writes it.</summary>
    Public Sub New()
        InitializeComponent()
        fractionalSpacingHelper = New FractionalDistancePrimingHelper(FractionalSpacingTextbox)
    End Sub

#Region "Populate Controls"

        ''' <summary>
        ''' Populates the controls on the user control using the parameter object
        ''' </summary>
        ''' <remarks> This function is called when the primer list, detonator list, or selectedDrillingParameter property is changed</remarks>
        Private Sub PopulateControls()

        ' throw everything away first
        _PendingChanges.Clear()
        ' Setting Value and Checked below raises the change handlers. With this flag off,
        ' SetPendingChanges ignores those calls, so filling the controls never records edits.
        _Initialized = False
        Dim InsertPrimer As Primer = Nothing
        Dim InsertDetonator As Detonator = Nothing
        ' NaN marks a distance that the selected parameters do not all share.
        Dim InsertMaxPrimerSpacing As Double = Double.NaN
        Dim InsertDistanceToEndCharge As Double = Double.NaN
        Dim InsertMinimumDistanceToVoid As Double = Double.NaN
        ' Unless a start position equals Integer.MaxValue, no radio button ends up checked when
        ' positions differ or nothing is selected.
        Dim InsertPrimerPlacementStart As PrimingParameters.PrimerPlacementStart = Integer.MaxValue
        Dim InsertDesiredFractionalDistance As New List(Of PrimerFractionalSpacing)

        ' HasChanged reads the first item, so it must only run when there is at least one
        ' selection.
        If (_SelectedPrimingParameters IsNot Nothing) AndAlso (_SelectedPrimingParameters.Count > 0) Then

            ' set displayed values where all selected parameters agree
            Me.Enabled = True

            ' A value is taken from the first item only when HasChanged confirms that every item
            ' holds the same value.
            If (HasChanged(NameOf(PrimingParameters.Primer))) Then InsertPrimer = _SelectedPrimingParameters(0).Primer

            If (HasChanged(NameOf(PrimingParameters.Detonator))) Then InsertDetonator = _SelectedPrimingParameters(0).Detonator

            If (HasChanged(NameOf(PrimingParameters.MaxPrimerSpacing))) Then InsertMaxPrimerSpacing = _SelectedPrimingParameters(0).MaxPrimerSpacing

            If (HasChanged(NameOf(PrimingParameters.DistanceToEndOfCharge))) Then InsertDistanceToEndCharge = _SelectedPrimingParameters(0).DistanceToEndOfCharge

            If (HasChanged(NameOf(PrimingParameters.MinimumDistanceToVoid))) Then InsertMinimumDistanceToVoid = _SelectedPrimingParameters(0).MinimumDistanceToVoid

            If (HasChanged(NameOf(PrimingParameters.StartPosition))) Then InsertPrimerPlacementStart = _SelectedPrimingParameters(0).StartPosition

            If (HasChanged(NameOf(PrimingParameters.FractionalDistances))) Then InsertDesiredFractionalDistance = _SelectedPrimingParameters(0).FractionalDistances
        Else
            ' disable control
            Me.Enabled = False

        End If

        ' update textboxes
        maxPrimerSpacingUnitNumericDisplayTextbox.Value = InsertMaxPrimerSpacing
        distanceToEndOfChargeUnitNumericDisplayTextbox.Value = InsertDistanceToEndCharge
        breakthroughDistanceUnitNumericDisplayTextbox.Value = InsertMinimumDistanceToVoid

        ' update check boxes
        toeRadioButton.Checked = (InsertPrimerPlacementStart = PrimingParameters.PrimerPlacementStart.Toe)
        collarRadioButton.Checked = (InsertPrimerPlacementStart = PrimingParameters.PrimerPlacementStart.Collar)
        centerRadioButton.Checked = (InsertPrimerPlacementStart = PrimingParameters.PrimerPlacementStart.Center)
        evenRadioButton.Checked = (InsertPrimerPlacementStart = PrimingParameters.PrimerPlacementStart.Even)
        ' Every button is assigned, so a button left checked by an earlier selection is cleared.
        FractionalSpacingRadioButton.Checked = (InsertPrimerPlacementStart = PrimingParameters.PrimerPlacementStart.FractionalSpacing)

        ' update primer combo box
        primerSandComboControl.DataSource = Nothing

        If _PrimerProvider IsNot Nothing Then
            ' Items with an empty display name are left out, and the list is ordered by ID. The
            ' selection handlers later read .ID back by index, so the bound list must keep this
            ' element type.
            Dim PrimerList = From id In _PrimerProvider.ItemIDs() Where Not String.IsNullOrEmpty(id.DisplayName) Order By id.ID Select New ComboBoxDataView(Of Integer) With {.Display = id.DisplayName, .ID = id, .Value = id.ID}
            primerSandComboControl.DisplayMember = "Display"
            primerSandComboControl.ValueMember = "ID"
            primerSandComboControl.EnableResizableDropDown = True
            primerSandComboControl.DataSource = PrimerList.ToList
            primerSandComboControl.AdjustDropDownWidth()
            If (InsertPrimer IsNot Nothing) Then
                ' A primer is preselected only when its ID matches and the provider's item equals
                ' it. Otherwise the combo is left without a selection.
                primerSandComboControl.SetInitialSelectedObject(InsertPrimer, Function(id, p) id.ID = p.UniqueID AndAlso _PrimerProvider.GetItem(id).Equals(p))
            End If
        End If


        ' update detonator combo box
        detonatorSandComboControl.DataSource = Nothing

        If _DetonatorProvider IsNot Nothing Then
            Dim DetonatorList = From id In _DetonatorProvider.ItemIDs Where Not String.IsNullOrEmpty(id.DisplayName) Order By id.ID Select New ComboBoxDataView(Of Integer) With {.Display = id.DisplayName, .ID = id, .Value = id.ID}
            detonatorSandComboControl.DisplayMember = "Display"
            detonatorSandComboControl.ValueMember = "ID"
            detonatorSandComboControl.EnableResizableDropDown = True
            detonatorSandComboControl.DataSource = DetonatorList.ToList
            detonatorSandComboControl.AdjustDropDownWidth()
            If (InsertDetonator IsNot Nothing) Then
                detonatorSandComboControl.SetInitialSelectedObject(InsertDetonator, Function(id, d) id.ID = d.UniqueID AndAlso _DetonatorProvider.GetItem(id).Equals(d))
            End If
        End If

        ' When the fractions differ or nothing is selected, this receives an empty list.
        fractionalSpacingHelper.PopulateTextbox(InsertDesiredFractionalDistance)

        ' Initialization ends only after every control is set, so later user edits are recorded.
        _Initialized = True

        ' This must run after FractionalSpacingRadioButton has been set, because enabling depends
        ' on it.
        UpdateTextboxEnabledStatus()

    End Sub

    ''' <summary>
    ''' Tests whether all items in _SelectedPrimingParameters share the same value for the property with the given name.
    ''' </summary>
    ''' <returns>
    ''' Returns true if every selected parameter holds the same value as the first one,
    ''' false if any of them differs.
    ''' </returns>
    ''' <remarks></remarks>
    Private Function HasChanged(propertyname As String) As Boolean
        ' The name must be an actual property of PrimingParameters, or GetProperty returns Nothing
        ' and GetValue throws.
        Dim propertyInfo = GetType(PrimingParameters).GetProperty(propertyname)
        Dim previousValue As Object = propertyInfo.GetValue(_SelectedPrimingParameters(0))
        Dim insertedValue As Object
        For Each item In _SelectedPrimingParameters
            insertedValue = propertyInfo.GetValue(item)
            If insertedValue Is Nothing Then
                ' A Nothing value matches only another Nothing value.
                If previousValue IsNot Nothing Then Return False
            Else
                If TypeOf insertedValue Is List(Of Double) AndAlso TypeOf previousValue Is List(Of Double) Then
                    If Not (CType(insertedValue, List(Of Double)).SequenceEqual(CType(previousValue, List(Of Double)))) Then Return False
                ElseIf TypeOf insertedValue Is List(Of PrimerFractionalSpacing) AndAlso TypeOf previousValue Is List(Of PrimerFractionalSpacing) Then
                    If Not (CType(insertedValue, List(Of PrimerFractionalSpacing)).SequenceEqual(CType(previousValue, List(Of PrimerFractionalSpacing)))) Then Return False
                ElseIf Not insertedValue.Equals(previousValue) Then
                    Return False
                End If
            End If
        Next
        ' True means every item matched the first one. An item list that is all Nothing also
        ' counts as a match.
        Return True
    End Function
#End Region

#Region " Apply Changes "

    ''' <summary>
    ''' Applies all pending changes to the specified priming parameters.
    ''' </summary>
    ''' <param name="parameters">The parameters.</param>
    ''' <returns>
    ''' True if pending changes were applied successfully, False otherwise.
    ''' </returns>
    Public Function ApplyChanges(parameters As PrimingParameters) As Boolean

        ' The result stays False when nothing is pending or when every pending value already
        ' equals the current one.
        Dim result As Boolean = False

        ' apply pending changes
        For Each tmpChange In _PendingChanges

            ' Keys come from the *_PROPERTY_IDENTIFIER constants, so each constant must equal a
            ' property name of PrimingParameters.
            Dim tmpProperty = GetType(PrimingParameters).GetProperty(tmpChange.Key)

            ' test if change is needed
            If (tmpProperty.GetValue(parameters) Is Nothing OrElse Not tmpProperty.GetValue(parameters).Equals(tmpChange.Value)) Then

                ' apply change
                tmpProperty.SetValue(parameters, tmpChange.Value, Nothing)

            Else
                ' A property that already holds the value is not set and does not count toward the
                ' result.
                Continue For
            End If

            result = True

        Next

        ' _PendingChanges is not cleared here, so the same edits can be applied to each selected
        ' parameter in turn.
        Return result

    End Function

#End Region

#Region " Private Events "

    ''' <summary>
    ''' Applys the changes from the controls to the parameter
    ''' </summary>
    ''' <param name="propertyName">Name of the property.</param>
    ''' <param name="value">The value.</param>
    ''' <remarks>This function is called when a control's value is changed</remarks>
    Private Sub SetPendingChanges(propertyName As String, value As Object)

        ' Calls made while PopulateControls runs are dropped.
        If Not _Initialized Then Return

        ' add value to pending changes
        If _PendingChanges.ContainsKey(propertyName) Then

            ' test if value has changed
            If _PendingChanges IsNot Nothing AndAlso _PendingChanges(propertyName).Equals(value) Then Return

            ' store new value
            _PendingChanges(propertyName) = value

            ' raise parameters changed event
            RaiseEvent ParametersChanged(Me, New EventArgs())

        Else


            ' A value is stored even when it equals what the parameters already hold. ApplyChanges
            ' later skips such values.
            _PendingChanges.Add(propertyName, value)

            ' raise parameters changed event
            RaiseEvent ParametersChanged(Me, New EventArgs())

        End If

    End Sub

    ''' <summary>
    ''' Sets the priming controls enabled status based on the currently selected controls.
    ''' </summary>
    Private Sub UpdateTextboxEnabledStatus()

        ' The three distance boxes and their labels are editable only when fractional spacing is
        ' not chosen. The fractional textbox is editable only when it is chosen.
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.Enabled = Not FractionalSpacingRadioButton.Checked
        PrimerSpacingLabel.Enabled = Not FractionalSpacingRadioButton.Checked

        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.Enabled = Not FractionalSpacingRadioButton.Checked()
        DistanceToEndOfChargeLabel.Enabled = Not FractionalSpacingRadioButton.Checked()
        Me.breakthroughDistanceUnitNumericDisplayTextbox.Enabled = Not FractionalSpacingRadioButton.Checked
        OffsetFromBreakthroughLabel.Enabled = Not FractionalSpacingRadioButton.Checked

        Me.FractionalSpacingTextbox.Enabled = FractionalSpacingRadioButton.Checked

    End Sub

    ''' <summary> event called when a control's value changes
    ''' Raises the <see cref="ParametersChanged"/> event.
    ''' </summary>
    Private Sub priming_Parameter_CheckedChanged(sender As Object, e As EventArgs) Handles toeRadioButton.CheckedChanged,
        collarRadioButton.CheckedChanged,
        FractionalSpacingRadioButton.CheckedChanged,
        centerRadioButton.CheckedChanged, evenRadioButton.CheckedChanged


        ' A single click raises CheckedChanged twice, once for the button losing its check and
        ' once for the new one. Both calls record the same position, and SetPendingChanges drops
        ' the repeat. If no button is checked, nothing is recorded.
        If toeRadioButton.Checked Then
            SetPendingChanges(PrimingParameters.START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters.PrimerPlacementStart.Toe)
        ElseIf collarRadioButton.Checked Then
            SetPendingChanges(PrimingParameters.START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters.PrimerPlacementStart.Collar)
        ElseIf centerRadioButton.Checked Then
            SetPendingChanges(PrimingParameters.START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters.PrimerPlacementStart.Center)
        ElseIf evenRadioButton.Checked Then
            SetPendingChanges(PrimingParameters.START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters.PrimerPlacementStart.Even)
        ElseIf FractionalSpacingRadioButton.Checked Then
            SetPendingChanges(PrimingParameters.START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters.PrimerPlacementStart.FractionalSpacing)
        End If

        UpdateTextboxEnabledStatus()

    End Sub

    Private Sub maxPrimerSpacingUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) Handles maxPrimerSpacingUnitNumericDisplayTextbox.Validated
        ' Validated also fires when focus leaves without an edit, so a blank (NaN) value is not
        ' recorded.
        If Double.IsNaN(maxPrimerSpacingUnitNumericDisplayTextbox.Value) Then Return
        SetPendingChanges(PrimingParameters.MAX_PRIMER_SPACING_PROPERTY_IDENTIFIER, maxPrimerSpacingUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub distanceToEndOfChargeUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) Handles distanceToEndOfChargeUnitNumericDisplayTextbox.Validated
        If Double.IsNaN(distanceToEndOfChargeUnitNumericDisplayTextbox.Value) Then Return
        SetPendingChanges(PrimingParameters.DISTANCE_TO_END_OF_CHARGE_PROPERTY_IDENTIFIER, distanceToEndOfChargeUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub breakthroughDistanceUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) Handles breakthroughDistanceUnitNumericDisplayTextbox.Validated
        If Double.IsNaN(breakthroughDistanceUnitNumericDisplayTextbox.Value) Then Return
        SetPendingChanges(PrimingParameters.MINIMUM_DISTANCE_TO_VOID_PROPERTY_IDENTIFIER, breakthroughDistanceUnitNumericDisplayTextbox.Value)

    End Sub

    Private Sub FractionalSpacingTextbox_Validated(sender As Object, e As EventArgs) Handles FractionalSpacingTextbox.Validated
        ' The list returned by the helper is recorded, not the raw text.
        Dim validDistance As List(Of PrimerFractionalSpacing) = fractionalSpacingHelper.GetValidDistances()
        ' An empty list shown for a mixed selection is not recorded.
        If (validDistance Is Nothing OrElse validDistance.Count = 0) AndAlso _SelectedPrimingParameters IsNot Nothing AndAlso _SelectedPrimingParameters.Count > 0 AndAlso Not HasChanged(NameOf(PrimingParameters.FractionalDistances)) Then Return
        SetPendingChanges(PrimingParameters.FRACTIONAL_DISTANCES_PROPERTY_IDENTIFIER, validDistance)
    End Sub

#End Region

#Region " INotifyPropertyChanged "

    ''' <summary>
    ''' Property change handler.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region


    Private Sub primerSandComboControl_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles primerSandComboControl.SelectionChangeCommitted


        Dim displayID As DisplayProviderIdentification = Nothing

        'Checks if primer is selected, or if attempting to deselect
        'Combo controls will result in Nothing being selected if up-arrow, down-arrow or CTRL+V is pressed with nothing in combobox
        If Not primerSandComboControl.SelectedItem Is Nothing Then
            ' The selected index is mapped back through the bound list to the provider ID. The
            ' DirectCast needs the DataSource to be the list set in PopulateControls.
            displayID = DirectCast(primerSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer))).ElementAtOrDefault(primerSandComboControl.SelectedIndex).ID
            SetPendingChanges(PrimingParameters.PRIMER_PROPERTY_IDENTIFIER, _PrimerProvider.GetItem(displayID))
        End If

    End Sub

    Private Sub detonatorSandComboControl_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles detonatorSandComboControl.SelectionChangeCommitted

        Dim displayID As DisplayProviderIdentification = Nothing


        'Handles case where nothing is selected in combobox
        If Not detonatorSandComboControl.SelectedItem Is Nothing Then
            ' The same index-to-ID lookup is used as for primers, resolved through the detonator
            ' provider.
            displayID = DirectCast(detonatorSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer))).ElementAtOrDefault(detonatorSandComboControl.SelectedIndex).ID
            SetPendingChanges(PrimingParameters.DETONATOR_PROPERTY_IDENTIFIER, _DetonatorProvider.GetItem(displayID))
        End If

    End Sub
End Class
