' Edits one SlotParameters object through a user control. The constructor ties each numeric box
' and check box to a parameter by name, and assigning SlotParameters hands that object to the
' binding controller. The explosive is chosen from a combo box. On Load that box is filled from
' ExplosiveProvider; without a provider, the Explosive setter builds a one-item list from the
' current explosive instead. Committing a pick looks the explosive up through the provider and
' stores it in the control's own Explosive property. The constructor binds that property to the
' parameter of the same name. ExplosiveProvider must be set before Load for the full list to
' appear.
Imports System.ComponentModel
Imports CalteNor
Imports CalteNor.Common.Databinding
Imports UUBase.Data.Core
Imports UUBase.RingGeneration

Public Class SlotParametersControl2
    Implements INotifyPropertyChanged

    'Implemented Interface
    Public Event PropertyChanged(obj As Object, eventObject As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised on every committed explosive pick once Load has run, even when no provider is set or
    ''' nothing is selected.
    ''' </summary>
    Public Event ShouldReDisplay(sender As Object, e As EventArgs)

#Region "Bind Variables"

    ''' <summary>
    ''' Ties control values to SlotParameters properties by name; the object being edited is swapped
    ''' through BoundObject whenever SlotParameters is assigned.
    ''' </summary>
    Private _recursiveDataBindingController As RecursiveDataBindingController

    ''' <summary>
    ''' Each box and check box edits the slot parameter of its name, and the explosive picked edits theirs; the
    ''' explosive list is filled once the control has loaded.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _recursiveDataBindingController = New RecursiveDataBindingController(GetType(SlotParameters), Nothing)
        With _recursiveDataBindingController
            .add(minChargeLengthUnitNumericDisplayTextbox, NameOf(SlotParameters.MinChargeLength))
            .add(minCollarLengthUnitNumericDisplayTextbox, NameOf(SlotParameters.MinCollarLength))
            .add(maxChargeLengthUnitNumericDisplayTextbox, NameOf(SlotParameters.MaxChargeLength))
            .add(inertDeckLengthUnitNumericDisplayTextbox, NameOf(SlotParameters.InertDeckLength))
            .add(plugDistanceUnitNumericDisplayTextbox, NameOf(SlotParameters.PlugDistance))
            .add(OreContactOffsetUnitNumericDisplayTextbox, NameOf(SlotParameters.OreContactOffset))
            .add(maxLengthUnitNumericDisplayTextbox, NameOf(SlotParameters.MaxLength))
            .add(maxLengthCheckBox, NameOf(SlotParameters.UseMaxLength))
            .add(addIntertDecksCheckBox, NameOf(SlotParameters.AddInertDecks))
            .add(ignoreContactsCheckBox, NameOf(SlotParameters.IgnoreContacts))
            .add(extendToBreakthroughCheckBox, NameOf(SlotParameters.ExtendToBreakthrough))
            ' Binds this control's own Explosive property rather than a child control; the
            ' Explosive setter raises PropertyChanged under this same name.
            .add(Me, NameOf(Explosive), NameOf(SlotParameters.Explosive))
        End With
        ' Waiting for Load lets ExplosiveProvider, which is Nothing after construction, be
        ' assigned first.
        AddHandler Load, AddressOf UI_ComboboxesFinishedLoading
    End Sub

#Region "DisplayBaseUnits"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private _displayBaseUnits As Boolean
    Public Property DisplayBaseUnits() As Boolean
        Get
            Return Me._displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change pushes the flag to the seven unit boxes and raises
            ' PropertyChanged.
            If Me._displayBaseUnits <> value Then
                Me._displayBaseUnits = value
                For Each UnitCon As UUBase.Common.Math.Units.IUnitDisplay In New UUBase.Common.Math.Units.IUnitDisplay() {
                    Me.plugDistanceUnitNumericDisplayTextbox,
                    Me.minChargeLengthUnitNumericDisplayTextbox,
                    Me.minCollarLengthUnitNumericDisplayTextbox,
                    Me.maxChargeLengthUnitNumericDisplayTextbox,
                    Me.inertDeckLengthUnitNumericDisplayTextbox,
                    Me.OreContactOffsetUnitNumericDisplayTextbox,
                    Me.maxLengthUnitNumericDisplayTextbox}
                    UnitCon.DisplayBaseUnits = Me._displayBaseUnits
                Next
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DisplayBaseUnits"))
            End If
        End Set
    End Property
#End Region

#Region "SlotParameters"
    Public Const SLOT_PARAMETERS_PROPERTY_IDENTIFIER As String = "SlotParameters"
    Private _slotParameters As SlotParameters
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SlotParameters() As SlotParameters
        Get
            Return Me._slotParameters
        End Get
        Set(ByVal value As SlotParameters)
            ' Compared by reference, so assigning the same object again neither rebinds nor raises
            ' PropertyChanged; Nothing is handed to the controller like any other value.
            If Not Me._slotParameters Is value Then
                Me._slotParameters = value
                Me._recursiveDataBindingController.BoundObject = Me._slotParameters
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.SLOT_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

#Region "Explosive"
    Public Const EXPLOSIVE_PROPERTY_IDENTIFIER As String = "Explosive"
    Private _explosive As UUBase.Common.Core.Explosive
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Explosive() As UUBase.Common.Core.Explosive
        Get
            Return Me._explosive
        End Get
        Set(ByVal value As UUBase.Common.Core.Explosive)
            If Not Me._explosive Is value Then
                Me._explosive = value
                ' Setting Nothing leaves the combo box untouched. When a provider is present, the
                ' combo box is not reselected here, so a later change of Explosive from code does
                ' not move the list's selection.
                If Me._explosive IsNot Nothing Then
                    If Me.explosiveProvider Is Nothing Then
                        ' Clearing the source first lets the display and value members be reset
                        ' without being checked against the old list.
                        Me.explosiveSandComboControl.DataSource = Nothing
                        ' Without a provider the list holds only the current explosive, and its
                        ' entry leaves ID unset. A commit looks items up only when a provider
                        ' exists, so this list is never searched.
                        Dim _dataSource As New Generic.List(Of ComboBoxDataView(Of Integer))
                        _dataSource.Add(New ComboBoxDataView(Of Integer) With {.Display = Me._explosive.ID.Replace(DisplayProviderIdentification.CUT_FROM_STRING_END_LENGTH, DisplayProviderIdentification.CUT_FROM_STRING_END_REPLACEMENT), .Value = Me._explosive.UniqueID})
                        Me.explosiveSandComboControl.DisplayMember = NameOf(ComboBoxDataView(Of Integer).Display)
                        Me.explosiveSandComboControl.ValueMember = NameOf(ComboBoxDataView(Of Integer).Value)
                        Me.explosiveSandComboControl.DataSource = _dataSource
                        Me.explosiveSandComboControl.SetInitialSelectedID(Me._explosive.UniqueID)
                    End If
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.EXPLOSIVE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

#Region "ExplosiveProvider"
    Public Const EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER As String = "ExplosiveProvider"
    Private _explosiveProvider As UUBase.Data.Core.IDisplayProvider(Of UUBase.Common.Core.Explosive)

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ExplosiveProvider() As UUBase.Data.Core.IDisplayProvider(Of UUBase.Common.Core.Explosive)
        Get
            Return Me._explosiveProvider
        End Get
        Set(ByVal value As UUBase.Data.Core.IDisplayProvider(Of UUBase.Common.Core.Explosive))
            If Not Me._explosiveProvider Is value Then
                Me._explosiveProvider = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Handles the max-length and inert-deck check boxes despite its name. The max length box
    ''' follows its own check box, while the max charge length and inert deck length boxes both
    ''' follow the inert-deck check box. Nothing changes while no SlotParameters is set.
    ''' </summary>
    Private Sub IgnoreContactsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles maxLengthCheckBox.CheckedChanged, addIntertDecksCheckBox.CheckedChanged
        If Me._slotParameters IsNot Nothing Then
            Me.maxLengthUnitNumericDisplayTextbox.Enabled = Me.maxLengthCheckBox.Checked
            Me.maxChargeLengthUnitNumericDisplayTextbox.Enabled = Me.addIntertDecksCheckBox.Checked
            Me.inertDeckLengthUnitNumericDisplayTextbox.Enabled = Me.addIntertDecksCheckBox.Checked
        End If
    End Sub

#Region "Programatic Events"
    Private Sub UI_ComboboxesFinishedLoading(sender As Object, e As EventArgs)
        If Me.explosiveProvider IsNot Nothing Then
            Me.explosiveSandComboControl.DataSource = Nothing
            ' Entries with a null or empty display name are dropped and the rest are sorted by ID.
            ' Value holds that ID number, while ID keeps the whole identification object for the
            ' provider lookup on commit.
            Dim _datasource = (From id In Me.explosiveProvider.ItemIDs Where Not String.IsNullOrEmpty(id.DisplayName) Order By id.ID Select New ComboBoxDataView(Of Integer) With {.Display = id.DisplayName.Replace(DisplayProviderIdentification.CUT_FROM_STRING_END_LENGTH, DisplayProviderIdentification.CUT_FROM_STRING_END_REPLACEMENT), .ID = id, .Value = id.ID})
            Me.explosiveSandComboControl.DisplayMember = NameOf(ComboBoxDataView(Of Integer).Display)
            Me.explosiveSandComboControl.ValueMember = NameOf(ComboBoxDataView(Of Integer).Value)
            Me.explosiveSandComboControl.EnableResizableDropDown = True
            Me.explosiveSandComboControl.DataSource = _datasource.ToList()
            Me.explosiveSandComboControl.AdjustDropDownWidth()
            ' If an explosive was set before Load, it is preselected by its UniqueID.
            If Me._explosive IsNot Nothing Then
                Me.explosiveSandComboControl.SetInitialSelectedID(Me._explosive.UniqueID)
            End If
        End If

        ' Set whether or not a provider exists, so ShouldReDisplay fires only for commits made
        ' after loading.
        Me._dataBindingRunning = True

    End Sub

    Private _dataBindingRunning As Boolean
    Private Sub UI_FinishedExplosiveSelection(sender As Object, e As EventArgs) Handles explosiveSandComboControl.SelectionChangeCommitted
        If Me.explosiveProvider IsNot Nothing Then
            If Me.explosiveSandComboControl.SelectedItem IsNot Nothing Then
                ' SelectedIndex picks the row from the list built on Load, and that row's ID
                ' object is passed to the provider. The result goes through the Explosive setter,
                ' which raises PropertyChanged only if the returned object differs from the
                ' current one.
                Me.Explosive = Me.explosiveProvider.GetItem(CType(Me.explosiveSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer)))(Me.explosiveSandComboControl.SelectedIndex).ID)
            End If
        End If
        If Me._dataBindingRunning Then
            RaiseEvent ShouldReDisplay(Me, New EventArgs())
        End If
    End Sub


#End Region

End Class
