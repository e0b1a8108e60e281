' Shows the shared loading parameters of several selected LoadingParameters objects in one edit
' panel and collects the user's edits for later use. Setting SelectedLoadingParameters or
' ExplosiveProvider rebuilds the display. For each property, DisplayLoadingParameters shows the
' first item's value only when every item agrees, and leaves the field blank (NaN or
' Indeterminate) otherwise. Control events send edits through RaiseBoundParameterChanged into a
' dictionary keyed by property name, raising ParametersChanged. A caller then runs ApplyChanges on
' each target object to copy those recorded values onto it by reflection.
Imports CalteNor
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ParameterControls.Core
Imports UUBase.RingGeneration
Imports UUBase.Data.Core
Imports System.ComponentModel
Imports System.Reflection

Public Class IndeterminateLoadingParametersControl
    Implements INotifyPropertyChanged

#Region "Events"

    ''' <summary>
    ''' This event fires whenever a change to <see cref="SelectedLoadingParameters">the parameters</see> is made.
    ''' </summary>
    Public Event ParametersChanged(sender As Object, e As EventArgs)
#End Region

#Region "Private Members"

    ''' <summary>
    ''' Pending edits, keyed by LoadingParameters property name. It is emptied on every redisplay,
    ''' so it only ever holds changes the user made since the last population.
    ''' </summary>
    Private m_parameters As New Dictionary(Of String, Object)

    ''' <summary>
    ''' False while DisplayLoadingParameters fills the controls, so the change events those
    ''' assignments fire are not recorded as user edits.
    ''' </summary>
    Private m_initialized As Boolean
#End Region

#Region "Property Helpers"
    Public Const SELECTED_LOADING_PARAMETERS_PROPERTY_IDENTIFIER As String = "SelectedLoadingParameters"

    Private m_selectedParameters As IEnumerable(Of LoadingParameters)

    Private Const TOLERANCE As Double = 0.00000001

    ''' <summary>
    ''' Returns True when every selected item has the same value for the named property, using the
    ''' first item as the reference. Example: ChargeRadius values 0.05, 0.05, 0.07 give False, and
    ''' the field is left blank. It expects at least one selected item, which
    ''' DisplayLoadingParameters checks before calling it.
    ''' </summary>
    Private Function GetPropertyValue(propertyName As String) As Boolean

        Dim property_info As PropertyInfo = GetType(LoadingParameters).GetProperty(propertyName)

        'The first loading parameters are the reference for all others
        Dim first_value As Object = property_info.GetValue(m_selectedParameters(0), Nothing)

        'If a parameter is not the same as the first do not display
        For Each loading_parameters As LoadingParameters In m_selectedParameters
            Dim property_value As Object = property_info.GetValue(loading_parameters, Nothing)
            ' An item holding Nothing differs from a non-Nothing reference. If the reference is
            ' Nothing, any non-Nothing item fails the Equals test on the next check.
            If property_value Is Nothing AndAlso first_value IsNot Nothing Then
                Return False
            End If
            If property_value IsNot Nothing AndAlso Not property_value.Equals(first_value) Then
                Return False
            End If
        Next

        Return True
    End Function
#End Region

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedLoadingParameters As IEnumerable(Of LoadingParameters)
        Get
            Return m_selectedParameters
        End Get
        Set(value As IEnumerable(Of LoadingParameters))
            ' Reference comparison only: assigning the same collection instance again, even after
            ' its contents changed, does not refresh the display.
            If m_selectedParameters IsNot value Then
                m_selectedParameters = value
                DisplayLoadingParameters()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SELECTED_LOADING_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#Region "Properties"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    Private sDisplayBaseUnits As Boolean

    ''' <summary>
    ''' Gets or sets a value indicating whether [display base units].
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if [display base units]; otherwise, <c>false</c>.
    ''' </value>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return sDisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            'Only update if a changing, prevents unwanted re-population.
            If sDisplayBaseUnits <> value Then
                'apply value
                sDisplayBaseUnits = value
                'Push to display
                For Each ud As IUnitDisplay In New IUnitDisplay() {chargeDiameterUnitNumericDisplayTextbox, plugDistanceUnitNumericDisplayTextbox,
                                                                   minChargeLengthUnitNumericDisplayTextbox, loadingDeltaUnitNumericDisplayTextbox, minCollarLengthUnitNumericDisplayTextbox,
                                                                   maxChargeLengthUnitNumericDisplayTextbox, inertDeckLengthUnitNumericDisplayTextbox}
                    ' Each unit textbox is cast to IBaseOrTargetUnit to switch between base and
                    ' target units. All seven must implement that interface, or the cast throws.
                    CType(ud, IBaseOrTargetUnit).DisplayBaseUnits = sDisplayBaseUnits
                Next

            End If
            ' Raised on every set, including when the value did not change.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
        End Set

    End Property

#End Region

    Public Const EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER As String = "ExplosiveProvider"

    Private m_explosives As IDisplayProvider(Of Explosive)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Public Functions"

    ''' <summary>
    ''' Copies each recorded edit onto the given object through reflection, by property name. It
    ''' returns True if at least one property was overwritten. It can be called once per selected
    ''' item with the same pending edits.
    ''' </summary>
    Public Function ApplyChanges(parameters As LoadingParameters) As Boolean
        'Populate and return true if changes are found.
        Dim change_made As Boolean = False

        For Each Pair In m_parameters
            Dim property_info As PropertyInfo = GetType(LoadingParameters).GetProperty(Pair.Key)

            'If the PropertyInfo returns no value then we do not use this 
            If property_info.GetValue(parameters, Nothing) Is Nothing Then
                Continue For
            End If

            ' Values already equal by Equals are not written, so a True result means a real
            ' difference was applied.
            If Not property_info.GetValue(parameters, Nothing).Equals(Pair.Value) Then
                property_info.SetValue(parameters, Pair.Value, Nothing)
                change_made = True
            End If
        Next

        Return change_made
    End Function

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Records a user edit and raises ParametersChanged, but only after the display is populated.
    ''' Re-sending an unchanged value for a key already recorded is ignored and raises no event.
    ''' </summary>
    Private Sub RaiseBoundParameterChanged(propertyName As String, value As Object)
        'Only record changes once the display has been populated
        If m_initialized Then
            If m_parameters.ContainsKey(propertyName) Then
                If m_parameters IsNot Nothing AndAlso m_parameters(propertyName).Equals(value) Then
                    Exit Sub
                End If
                m_parameters(propertyName) = value
                RaiseEvent ParametersChanged(Me, New System.EventArgs)
            Else
                m_parameters.Add(propertyName, value)
                RaiseEvent ParametersChanged(Me, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub CopierApplicationTarget_PropertyChanged(obj As Object, e As System.EventArgs)
    End Sub

    Private Sub DisplayLoadingParameters()

        Dim selectedExplosive As Explosive = Nothing
        Dim chargeRadius As Double
        Dim plugDistance As Double
        Dim loadingDelta As Double
        Dim minCollarLength As Double
        Dim isDecked As CheckState
        Dim isStaggered As CheckState
        Dim minChargeLength As Double
        Dim maxChargeLength As Double
        Dim minInertDeckLength As Double

        'Clear the dictionary
        m_parameters.Clear()
        ' Cleared before any control is assigned below, so the CheckedChanged handlers fired by
        ' those assignments are dropped by RaiseBoundParameterChanged.
        m_initialized = False

        'Reset explosive first in case there are errors populating
        selectedExplosive = Nothing

        ' NaN marks a value that is mixed across the selection, or that has no selection at all.
        ' The numeric textboxes receive it as their blank value.
        chargeRadius = Double.NaN
        plugDistance = Double.NaN
        loadingDelta = Double.NaN
        minCollarLength = Double.NaN
        ' Indeterminate plays the same role for the two boolean options when items disagree.
        isDecked = CheckState.Indeterminate
        isStaggered = CheckState.Indeterminate
        minChargeLength = Double.NaN
        maxChargeLength = Double.NaN
        minInertDeckLength = Double.NaN

        ' With no selection the panel is disabled, but the reset values below are still pushed, so
        ' the fields show blank.
        If m_selectedParameters Is Nothing OrElse m_selectedParameters.Count() <= 0 Then
            Me.Enabled = False
        Else
            Me.Enabled = True

            'Only the first load parameter is observed

            If GetPropertyValue("Explosive") Then
                selectedExplosive = m_selectedParameters(0).Explosive
            End If

            If GetPropertyValue("ChargeRadius") Then
                chargeRadius = m_selectedParameters(0).ChargeRadius
            End If

            If GetPropertyValue("PlugDistance") Then
                plugDistance = m_selectedParameters(0).PlugDistance
            End If

            If GetPropertyValue("LoadingDelta") Then
                loadingDelta = m_selectedParameters(0).LoadingDelta
            End If

            If GetPropertyValue("MinCollarLength") Then
                minCollarLength = m_selectedParameters(0).MinCollarLength
            End If

            If GetPropertyValue("Decked") Then
                isDecked = If(m_selectedParameters(0).Decked, CheckState.Checked, CheckState.Unchecked)
            End If

            If GetPropertyValue("Staggered") Then
                isStaggered = If(m_selectedParameters(0).Staggered, CheckState.Checked, CheckState.Unchecked)
            End If

            If GetPropertyValue("MinChargeLength") Then
                minChargeLength = m_selectedParameters(0).MinChargeLength
            End If

            If GetPropertyValue("MaximumChargeLength") Then
                maxChargeLength = m_selectedParameters(0).MaximumChargeLength
            End If

            If GetPropertyValue("MinimumInertDeckLength") Then
                minInertDeckLength = m_selectedParameters(0).MinimumInertDeckLength
            End If
        End If

        ' An infinite radius means coupled, a finite radius means decoupled, and NaN (mixed)
        ' checks neither button. The diameter box is editable only when decoupled.
        coupledRadioButton.Checked = Double.IsInfinity(chargeRadius)
        decoupledRadioButton.Checked = Not Double.IsInfinity(chargeRadius) And Not Double.IsNaN(chargeRadius)
        chargeDiameterUnitNumericDisplayTextbox.Enabled = decoupledRadioButton.Checked
        ' The stored radius is shown as a diameter: a radius of 0.05 appears as 100.
        ' OnChargeDiameterValidate divides by 2000 to reverse this.
        chargeDiameterUnitNumericDisplayTextbox.Value = chargeRadius * 2000
        ' Infinity times 2000 would show an infinite diameter, so the box is blanked for coupled
        ' charges.
        If Double.IsInfinity(chargeRadius) Then
            coupledRadioButton.Checked = True
            chargeDiameterUnitNumericDisplayTextbox.Value = Double.NaN
        End If

        plugDistanceUnitNumericDisplayTextbox.Value = plugDistance
        loadingDeltaUnitNumericDisplayTextbox.Value = loadingDelta
        minCollarLengthUnitNumericDisplayTextbox.Value = minCollarLength
        deckedCheckBox.CheckState = isDecked
        staggerDecksCheckBox.CheckState = isStaggered
        minChargeLengthUnitNumericDisplayTextbox.Value = minChargeLength
        maxChargeLengthUnitNumericDisplayTextbox.Value = maxChargeLength
        inertDeckLengthUnitNumericDisplayTextbox.Value = minInertDeckLength

        ' Detached first so the list is rebuilt from scratch. If no provider is set, the combo
        ' stays empty.
        explosiveSandComboControl.DataSource = Nothing

        If m_explosives IsNot Nothing Then

            ' Lists provider items with non-empty display names, ordered by numeric ID. Each entry
            ' keeps its DisplayProviderIdentification so the item can be fetched again when
            ' selected.
            Dim explosive_items As IEnumerable(Of ComboBoxDataView(Of Integer)) = From id In m_explosives.ItemIDs()
                                                                                 Where Not String.IsNullOrEmpty(id.DisplayName)
                                                                                 Order By id.ID
                                                                                 Select New ComboBoxDataView(Of Integer) With {
                                                                                         .Display = id.DisplayName,
                                                                                         .ID = id,
                                                                                         .Value = id.ID}

            explosiveSandComboControl.DisplayMember = "Display"
            explosiveSandComboControl.ValueMember = "ID"
            explosiveSandComboControl.EnableResizableDropDown = True

            'Bind the front in combobox
            explosiveSandComboControl.DataSource = explosive_items.ToList()

            explosiveSandComboControl.AdjustDropDownWidth()

            If selectedExplosive IsNot Nothing Then
                ' Pre-selects the combo entry only when every selected item shares the same
                ' explosive. A mixed selection leaves no entry chosen.
                explosiveSandComboControl.SetInitialSelectedObject(selectedExplosive, AddressOf CompareExplosiveIdByValue)
            End If
        End If

        ' Edits from this point on are recorded.
        m_initialized = True

    End Sub


#End Region

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ExplosiveProvider As IDisplayProvider(Of Explosive)
        Get
            Return m_explosives
        End Get
        Set(value As IDisplayProvider(Of Explosive))
            ' Changing the provider repopulates the panel, which also discards any pending edits
            ' in m_parameters.
            If m_explosives IsNot value Then
                m_explosives = value
                DisplayLoadingParameters()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#Region "Event Handlers"

    Private Sub OnExplosiveSelectChanged(sender As Object, e As EventArgs) Handles explosiveSandComboControl.SelectionChangeCommitted
        If explosiveSandComboControl.SelectedItem IsNot Nothing Then
            ' Maps the selected index back into the bound list, which keeps the query's ID order,
            ' to find the identification. The explosive itself is then fetched from the provider.
            Dim explosive_id As DisplayProviderIdentification = CType(explosiveSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer))).ElementAtOrDefault(explosiveSandComboControl.SelectedIndex).ID
            RaiseBoundParameterChanged("Explosive", m_explosives.GetItem(explosive_id))
        End If
    End Sub

    ''' <summary>
    ''' Numeric fields record their value on Validated, that is, after the textbox loses focus and
    ''' passes validation, not on every keystroke.
    ''' </summary>
    Private Sub OnPlugDistanceValidate(sender As System.Object, e As System.EventArgs) Handles plugDistanceUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("PlugDistance", plugDistanceUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub OnLoadingDeltaValidate(sender As System.Object, e As System.EventArgs) Handles loadingDeltaUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("LoadingDelta", loadingDeltaUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub OnMinCollarLengthValidate(sender As System.Object, e As System.EventArgs) Handles minCollarLengthUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("MinCollarLength", minCollarLengthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub OnDeckedChanged(sender As System.Object, e As System.EventArgs) Handles deckedCheckBox.CheckedChanged
        RaiseBoundParameterChanged("Decked", deckedCheckBox.Checked)
    End Sub

    Private Sub OnStaggerDecksChanged(sender As System.Object, e As System.EventArgs) Handles staggerDecksCheckBox.CheckedChanged
        RaiseBoundParameterChanged("Staggered", staggerDecksCheckBox.Checked)
    End Sub

    Private Sub OnMinChargeLengthValidate(sender As System.Object, e As System.EventArgs) Handles minChargeLengthUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("MinChargeLength", minChargeLengthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub OnMaxChargeLengthValidate(sender As System.Object, e As System.EventArgs) Handles maxChargeLengthUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("MaximumChargeLength", maxChargeLengthUnitNumericDisplayTextbox.Value)
    End Sub

    Private Sub OnMinInertDeckLengthValidate(sender As Object, e As EventArgs) Handles inertDeckLengthUnitNumericDisplayTextbox.Validated
        RaiseBoundParameterChanged("MinimumInertDeckLength", inertDeckLengthUnitNumericDisplayTextbox.Value)
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. Choosing coupled records an infinite radius right away. Choosing
    ''' decoupled records nothing until a diameter is entered and validated.
    ''' </summary>
    Private Sub CoupledChanged(sender As System.Object, e As System.EventArgs) Handles decoupledRadioButton.CheckedChanged, coupledRadioButton.CheckedChanged
        chargeDiameterUnitNumericDisplayTextbox.Enabled = decoupledRadioButton.Checked
        If coupledRadioButton.Checked Then
            RaiseBoundParameterChanged("ChargeRadius", Double.PositiveInfinity)
            chargeDiameterUnitNumericDisplayTextbox.Value = Double.NaN
        End If
    End Sub

    Private Sub OnChargeDiameterValidate(sender As System.Object, e As System.EventArgs) Handles chargeDiameterUnitNumericDisplayTextbox.Validated
        ' Converts the displayed diameter back to a radius: entering 100 stores 0.05.
        RaiseBoundParameterChanged("ChargeRadius", chargeDiameterUnitNumericDisplayTextbox.Value / 2000)
    End Sub

    ''' <summary>
    ''' Match predicate for pre-selection. The numeric ID must equal the explosive's UniqueID, and
    ''' the provider's item for that ID must also be Equal to it.
    ''' </summary>
    Private Function CompareExplosiveIdByValue(id As DisplayProviderIdentification, expl As Explosive) As Boolean
        Return id.ID = expl.UniqueID AndAlso m_explosives.GetItem(id).Equals(expl)
    End Function


#End Region

End Class
