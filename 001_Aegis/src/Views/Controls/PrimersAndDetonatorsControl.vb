' A user control that edits a PrimingParameters object: it fills one combobox with primers and one
' with detonators from two providers, lets the user choose a primer placement rule, and edits
' spacing values. Assigning PrimingParameters unbinds the previous object, copies its Detonator
' and Primer into the control, then binds the textboxes and the control's own Primer,
' StartPosition and Detonator properties to it, so changes flow both ways as soon as a property
' changes. Providers are best set before PrimingParameters, because the comboboxes are filled from
' a provider only while they are still empty, and without a provider the selection is a one-item
' placeholder. Once DisplayParameters has run, every later primer or detonator selection change
' raises ShouldReDisplay.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Data.Core
Imports UUBase.RingGeneration

Namespace Views.Controls
Public Class PrimersAndDetonatorsControl
    Implements INotifyPropertyChanged

#Region "UI Elements"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event ShouldReDisplay(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Starts False and is set True only by DisplayParameters; nothing here resets it.
    ''' UpdatePrimers and updateDetonators raise ShouldReDisplay only while it is True.
    ''' </summary>
    Private isParameterChangeFromDisplay As Boolean

#End Region

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER = "DisplayBaseUnits"
    Private displayBaseUnitsField As Boolean
    ''' <summary>
    ''' Changing this only raises PropertyChanged; the value is read when a combobox is next
    ''' initialized, so comboboxes that already hold items keep their old units.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return displayBaseUnitsField
        End Get
        Set(value As Boolean)
            If displayBaseUnitsField <> value Then
                displayBaseUnitsField = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const PRIMER_PROVIDER_PROPERTY_IDENTIFIER = "PrimerProvider"
    ''' <summary>
    ''' Unlike DetonatorProvider, assigning this does not fill the combobox; that happens on the
    ''' next DisplayPrimers call. DisplayPrimers casts the provider to PersistableRepository, so any
    ''' other implementation fails there with an InvalidCastException.
    ''' </summary>
    Private primerProviderField As IDisplayProvider(Of UUBase.Common.Core.Primer)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PrimerProvider As IDisplayProvider(Of UUBase.Common.Core.Primer)
        Get
            Return primerProviderField
        End Get
        Set(value As IDisplayProvider(Of UUBase.Common.Core.Primer))
            If primerProviderField IsNot value Then
                primerProviderField = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PRIMER_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const DETONATOR_PROVIDER_PROPERTY_IDENTIFIER = "DetonatorProvider"
    Private detonatorProviderField As IDisplayProvider(Of UUBase.Common.Core.Detonator)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DetonatorProvider As IDisplayProvider(Of UUBase.Common.Core.Detonator)
        Get
            Return detonatorProviderField
        End Get
        Set(value As IDisplayProvider(Of UUBase.Common.Core.Detonator))
            If detonatorProviderField IsNot value Then
                detonatorProviderField = value
                ' Fills the detonator combobox only if it is still empty; setting the provider to
                ' Nothing leaves the current items in place.
                DisplayDetonators()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DETONATOR_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const PRIMING_PARAMETERS_PROPERTY_IDENTIFIER = "PrimingParameters"
    Private primingParametersField As UUBase.RingGeneration.PrimingParameters
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PrimingParameters As UUBase.RingGeneration.PrimingParameters
        Get
            Return primingParametersField
        End Get
        Set(value As UUBase.RingGeneration.PrimingParameters)
            ' The old object is unbound before the field changes, or its bindings would keep
            ' pushing the control's values into it. Detonator and Primer are copied in before
            ' binding, so the comboboxes already show the new values when the two-way bindings
            ' attach. Assigning Nothing only unbinds and leaves Primer and Detonator as they were.
            If primingParametersField IsNot value Then
                If primingParametersField IsNot Nothing Then
                    UnBindControls()
                End If
                primingParametersField = value
                If primingParametersField IsNot Nothing Then
                    Detonator = primingParametersField.Detonator
                    Primer = primingParametersField.Primer
                    BindControlsToDataSource()
                    ReDisplayPrimers()
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PRIMING_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const PRIMER_PROPERTY_IDENTIFIER = "Primer"
    Private primerField As UUBase.Common.Core.Primer
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Primer As UUBase.Common.Core.Primer
        Get
            Return primerField
        End Get
        Set(value As UUBase.Common.Core.Primer)
            If primerField IsNot value Then
                primerField = value
                ' Nothing selects the first combobox entry after making sure the list is loaded.
                If primerField Is Nothing Then
                    DisplayPrimers()
                    primerCombobox.SelectedIndex = 0
                ElseIf primerProviderField Is Nothing Then
                    'We have to display a repository, but it does not anymore
                    Dim fakePrimers As New List(Of UUBase.Common.Core.Primer) From {New UUBase.Common.Core.Primer With {.Name = primerField.ID.Replace(My.Resources.UI_Strings.space, My.Resources.UI_Strings.separator_between_name_in_dropdown)}}
                    primerCombobox.Initialize(fakePrimers, DisplayBaseUnits)
                    primerCombobox.SelectedItem = fakePrimers.First
                Else
                    DisplayPrimers()
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PRIMER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const DETONATOR_PROPERTY_IDENTIFIER = "Detonator"
    Private detonatorField As UUBase.Common.Core.Detonator
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Detonator As UUBase.Common.Core.Detonator
        Get
            Return detonatorField
        End Get
        Set(value As UUBase.Common.Core.Detonator)
            If detonatorField IsNot value Then
                detonatorField = value
                ' Same three cases as Primer: Nothing selects the first entry, no provider shows a
                ' one-item placeholder built from the ID, and otherwise the matching repository
                ' entry is selected.
                If detonatorField Is Nothing Then
                    DisplayDetonators()
                    detonatorsCombobox.SelectedIndex = 0
                ElseIf detonatorProviderField Is Nothing Then
                    'We have to display a repository, but it does not anymore
                    Dim fakeDetonators As New List(Of UUBase.Common.Core.Detonator) From {New UUBase.Common.Core.Detonator With {.Name = detonatorField.ID.Replace(My.Resources.UI_Strings.space, My.Resources.UI_Strings.separator_between_name_in_dropdown)}}
                    detonatorsCombobox.Initialize(fakeDetonators, DisplayBaseUnits)
                    detonatorsCombobox.SelectedItem = fakeDetonators.First
                Else
                    DisplayDetonators()
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DETONATOR_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const START_POSITION_PROPERTY_IDENTIFIER = "StartPosition"
    Private startPositionField As PrimingParameters.PrimerPlacementStart
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property StartPosition As PrimingParameters.PrimerPlacementStart
        Get
            Return startPositionField
        End Get
        Set(value As PrimingParameters.PrimerPlacementStart)
            ' Each PrimerPlacementStart value maps to the PlacementSpecification member of the
            ' same name. If selecting it makes the combobox call UpdatePlacementSpec, that handler
            ' assigns the same value back, and this inequality check ends the round trip.
            If startPositionField <> value Then
                startPositionField = value
                Select Case startPositionField
                    Case PrimingParameters.PrimerPlacementStart.FromToeOfHole
                        placementSpecificationCombobox.SelectedEnumValue = PlacementSpecification.FromToeOfHole
                    Case PrimingParameters.PrimerPlacementStart.FromHoleCollar
                        placementSpecificationCombobox.SelectedEnumValue = PlacementSpecification.FromHoleCollar
                    Case PrimingParameters.PrimerPlacementStart.FromChargeCenter
                        placementSpecificationCombobox.SelectedEnumValue = PlacementSpecification.FromChargeCenter
                    Case PrimingParameters.PrimerPlacementStart.DistributePrimersEquallyWithCharge
                        placementSpecificationCombobox.SelectedEnumValue = PlacementSpecification.DistributePrimersEquallyWithCharge
                    Case PrimingParameters.PrimerPlacementStart.FractionalSpacing
                        placementSpecificationCombobox.SelectedEnumValue = PlacementSpecification.FractionalSpacing
                End Select
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(START_POSITION_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Const FRACTIONAL_DISTANCES_PROPERTY_IDENTIFIER = "FractionalDistances"

    ''' <summary>
    ''' Mirrors PrimingParameters.PrimerPlacementStart member for member. The LocalizableDescription
    ''' keys provide the combobox text, so a new member needs a key and a case in both StartPosition
    ''' and UpdatePlacementSpec.
    ''' </summary>
    Public Enum PlacementSpecification
#Disable Warning BC42301
        <LocalizableDescription("str_from_toe_of_hole")>
        FromToeOfHole
#Enable Warning BC42301
#Disable Warning BC42301
        <LocalizableDescription("str_from_hole_collar")>
        FromHoleCollar
#Enable Warning BC42301
#Disable Warning BC42301
        <LocalizableDescription("str_from_charge_center")>
        FromChargeCenter
#Enable Warning BC42301
#Disable Warning BC42301
        <LocalizableDescription("str_distribute_primers_equally_with_charge")>
        DistributePrimersEquallyWithCharge
#Enable Warning BC42301
#Disable Warning BC42301
        <LocalizableDescription("str_fractional_spacing")>
        FractionalSpacing
#Enable Warning BC42301
    End Enum

    ''' <summary>
    ''' Bound to fractionalSpacingTextbox in BindControlsToDataSource. The getter always returns a
    ''' new list, which is empty when there are no parameters or no distances.
    ''' </summary>
    Public Property FractionalDistances As List(Of Double)
        Get
            Dim output As New List(Of Double) From {}
            If primingParametersField?.FractionalDistances IsNot Nothing Then
                output = primingParametersField.FractionalDistances.Select(Function(fractional) fractional.FractionalSpacing).ToList
                Return output
            End If
            Return output
        End Get
        Set(value As List(Of Double))
            If value IsNot Nothing AndAlso primingParametersField IsNot Nothing Then
                ' value serves only as a non-Nothing check; the distances are rebuilt from the
                ' textbox's BaseValues, each with MinimumChargeLength 0. For example, BaseValues
                ' 0.25 and 0.75 give two PrimerFractionalSpacing entries with spacings 0.25 and
                ' 0.75.
                primingParametersField.FractionalDistances = fractionalSpacingTextbox.BaseValues.Select(Function(dis) New PrimerFractionalSpacing() With {.FractionalSpacing = dis, .MinimumChargeLength = 0}).ToList
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handles primer selection changes. The choice is copied to Primer only when a provider
    ''' exists, and the control's Primer binding then writes it into PrimingParameters. The database
    ''' button is shown only while a real primer is selected. ShouldReDisplay fires whenever the
    ''' flag is set, even without a provider.
    ''' </summary>
    Private Sub UpdatePrimers(sender As Object, e As EventArgs)
        If primerProviderField IsNot Nothing AndAlso primerCombobox.SelectedItem IsNot Nothing Then
            Primer = primerCombobox.SelectedPrimer
            openPrimerDatabaseItemButton.Visible = primerCombobox.SelectedPrimer IsNot Nothing
        End If
        If isParameterChangeFromDisplay Then
            RaiseEvent ShouldReDisplay(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Detonator counterpart of UpdatePrimers: the selection reaches PrimingParameters through the
    ''' Detonator binding, and the open-database button follows whether a detonator is selected.
    ''' </summary>
    Private Sub updateDetonators(sender As Object, e As EventArgs)
        If detonatorProviderField IsNot Nothing AndAlso detonatorsCombobox.SelectedItem IsNot Nothing Then
            Detonator = detonatorsCombobox.SelectedDetonator
            openDetonatorDatabaseButton.Visible = detonatorsCombobox.SelectedDetonator IsNot Nothing
        End If
        If isParameterChangeFromDisplay Then
            RaiseEvent ShouldReDisplay(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' The first Select Case shows one panel and docks it to fill, hiding the other. The second
    ''' maps the choice to StartPosition, which the binding then writes into PrimingParameters.
    ''' </summary>
    Private Sub UpdatePlacementSpec(sender As Object, e As EventArgs)
        Dim placementSpec = DirectCast(placementSpecificationCombobox.SelectedEnumValue, PlacementSpecification)
        Select Case placementSpec
            Case PlacementSpecification.FractionalSpacing
                fractionalSpacingPanel.Visible = True
                fractionalSpacingPanel.Dock = DockStyle.Fill
                notFractionalSpacingPanel.Visible = False
            Case Else
                notFractionalSpacingPanel.Visible = True
                notFractionalSpacingPanel.Dock = DockStyle.Fill
                fractionalSpacingPanel.Visible = False
        End Select

        Select Case placementSpec
            Case PlacementSpecification.FractionalSpacing
                StartPosition = PrimingParameters.PrimerPlacementStart.FractionalSpacing
            Case PlacementSpecification.FromToeOfHole
                StartPosition = PrimingParameters.PrimerPlacementStart.FromToeOfHole
            Case PlacementSpecification.FromHoleCollar
                StartPosition = PrimingParameters.PrimerPlacementStart.FromHoleCollar
            Case PlacementSpecification.FromChargeCenter
                StartPosition = PrimingParameters.PrimerPlacementStart.FromChargeCenter
            Case PlacementSpecification.DistributePrimersEquallyWithCharge
                StartPosition = PrimingParameters.PrimerPlacementStart.DistributePrimersEquallyWithCharge
        End Select

        'Update UI
        UpdatePlacementSpecificationControlVisiblity()
    End Sub

    Private Sub DisplayPrimers()
        ' The list is loaded only while the combobox is empty, so a later repository reload does
        ' not refresh it here.
        If primerProviderField IsNot Nothing Then
            If primerCombobox.Primers.Count = 0 Then
                primerCombobox.Initialize(DirectCast(primerProviderField, PersistableRepository(Of UUBase.Common.Core.Primer)).Items, DisplayBaseUnits)
            End If
        End If

        'Review as a repository reload`s may be triggered!
        If Not primerField Is Nothing Then
            If primerCombobox.Primers.Contains(primerField) Then
                'only select it once
                For Each currentPrim In primerCombobox.Primers
                    If currentPrim Is Nothing Then Continue For
                    If currentPrim.UniqueID = primerField.UniqueID Then
                        primerCombobox.SelectedIndex = primerCombobox.Primers.IndexOf(currentPrim)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub DisplayDetonators()
        ' Detonator counterpart of DisplayPrimers: the list is loaded once from the provider while
        ' empty, then the current detonator is selected by UniqueID.
        If detonatorProviderField IsNot Nothing AndAlso detonatorsCombobox.Detonators.Count = 0 Then
            detonatorsCombobox.Initialize(DirectCast(detonatorProviderField, PersistableRepository(Of UUBase.Common.Core.Detonator)).Items, DisplayBaseUnits)
        End If

        'Review as a repository reload`s may be triggered!
        If Not detonatorField Is Nothing Then
            If detonatorsCombobox.Detonators.Contains(detonatorField) Then
                'only select it once
                For Each currentDet In detonatorsCombobox.Detonators
                    If currentDet Is Nothing Then Continue For
                    If currentDet.UniqueID = detonatorField.UniqueID Then
                        detonatorsCombobox.SelectedIndex = detonatorsCombobox.Detonators.IndexOf(currentDet)
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fractional spacing replaces the spacing, end-of-charge and breakthrough inputs. Those inputs
    ''' and their labels are enabled for every other placement rule, and the fractional textbox is
    ''' enabled only for fractional spacing.
    ''' </summary>
    Private Sub UpdatePlacementSpecificationControlVisiblity()
        Dim placementSpec = DirectCast(placementSpecificationCombobox.SelectedEnumValue, PlacementSpecification)
        primerSpacingTextbox.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        primerSpacingLabel.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        distanceToEndOfChargeTextbox.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        distanceToEndOfChargeLabel.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        offsetFromBreakthroughTextbox.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        offsetFromBreakthroughLabel.Enabled = Not placementSpec = PlacementSpecification.FractionalSpacing
        fractionalSpacingTextbox.Enabled = placementSpec = PlacementSpecification.FractionalSpacing
    End Sub


#Region "Data Binding"

    ''' <summary>
    ''' Reads the PrimingParameters property, so it must run after primingParametersField has been
    ''' set. Every binding uses formatting and DataSourceUpdateMode.OnPropertyChanged, so edits
    ''' reach the data source as soon as the control's value changes.
    ''' </summary>
    Private Sub BindControlsToDataSource()

        'Primer
        primerSpacingTextbox.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, PrimingParameters, PrimingParameters.PrimerSpacingIdentifier, True, DataSourceUpdateMode.OnPropertyChanged))
        distanceToEndOfChargeTextbox.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, PrimingParameters, PrimingParameters.DistanceToEndOfChargeIdentifier, True, DataSourceUpdateMode.OnPropertyChanged))
        offsetFromBreakthroughTextbox.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, PrimingParameters, PrimingParameters.OffsetFromBreakthroughIdentifier, True, DataSourceUpdateMode.OnPropertyChanged))

        'Fractional spacing
        fractionalSpacingTextbox.DataBindings.Add(New Binding(CalteNor.DelimitedDoubleUnitInput.PI_BASE_VALUES, Me, FRACTIONAL_DISTANCES_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        ' Binds the control's Primer, StartPosition and Detonator to the properties of
        ' PrimingParameters with the same names, so these constants must match those property
        ' names exactly.
        Me.DataBindings.Add(New Binding(PRIMER_PROPERTY_IDENTIFIER, PrimingParameters, PRIMER_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(START_POSITION_PROPERTY_IDENTIFIER, PrimingParameters, START_POSITION_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(DETONATOR_PROPERTY_IDENTIFIER, PrimingParameters, DETONATOR_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' Clears every binding on these textboxes and on the control itself, including any added
    ''' outside BindControlsToDataSource.
    ''' </summary>
    Private Sub UnBindControls()
        primerSpacingTextbox.DataBindings.Clear()
        distanceToEndOfChargeTextbox.DataBindings.Clear()
        offsetFromBreakthroughTextbox.DataBindings.Clear()
        fractionalSpacingTextbox.DataBindings.Clear()
        DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Called after rebinding so the primer combobox shows the new object's primer.
    ''' </summary>
    Private Sub ReDisplayPrimers()
        DisplayPrimers()
    End Sub

    ''' <summary>
    ''' Fills both comboboxes before setting the flag, so any selection events raised while they are
    ''' filled do not trigger ShouldReDisplay.
    ''' </summary>
    Private Sub DisplayParameters(sender As Object, e As EventArgs)
        DisplayPrimers()
        DisplayDetonators()
        isParameterChangeFromDisplay = True
    End Sub


#End Region

End Class

End Namespace
