' A WinForms user control for editing a LoadingParameters object. It keeps hole radius, charge
' radius and coupling mode consistent with one another and writes the effective charge radius into
' the loading parameters. The deck and length fields are kept in sync through data binding. The
' explosive is chosen from a combobox that is filled either from the explosive provider or, until
' one is set, from a single placeholder item. Property setters raise PropertyChanged only when the
' value actually changes.
Imports UUBase.Data.Core
Imports UUBase.RingGeneration

Namespace Views.Controls
Partial Public Class ChargesParametersControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Events"

    ''' <summary>
    ''' Coupling modes shown in chargeCouplingCombobox. A fully coupled charge is stored as an
    ''' infinite charge radius, and a decoupled one as a finite radius.
    ''' </summary>
    Public Enum ChargeCoupling
        <LocalizableDescription("str_FULLY_COUPLED")>
        FullyCoupled
        <LocalizableDescription("str_DECOUPLED")>
        Decoupled
    End Enum

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Slack used when comparing charge radius with hole radius and when deciding whether a new
    ''' charge radius differs from the old one, so floating-point noise does not flip the coupling
    ''' mode.
    ''' </summary>
    Private Const CHARGE_LENGTH_TOLERANCE As Double = 0.00000001

    Public Delegate Sub ShouldReDisplayEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ShouldReDisplay As ShouldReDisplayEventHandler

    ''' <summary>
    ''' Starts False and is set True in Load. SetupDisplayProvider raises ShouldReDisplay only while
    ''' it is True, so selection changes during start-up raise no ShouldReDisplay.
    ''' </summary>
    Private doNotRedisplay As Boolean

#End Region

#Region "Properties"

    Public Const HOLE_RADIUS_PROPERTY_IDENTIFIER As String = "HoleRadius"
    Private _holeRadius As Double
    ''' <summary>
    ''' A read/write property for the hole radius. Note that setting this to a value that's smaller than ChargeRadius results in ChargeRadius being set to Double.PositiveInfinity.
    ''' </summary>
    Public Property HoleRadius As Double
        Get
            Return _holeRadius
        End Get
        Set(ByVal value As Double)
            ' If the charge no longer fits in the new hole, the control switches to fully coupled
            ' through the ChargeRadius setter, which also updates the combobox and diameter box.
            ' For example, charge 0.05 with hole set to 0.04 gives 0.05 > 0.04 + 1e-8, so the
            ' charge becomes infinite and the loading parameters receive 0.04.
            If _holeRadius <> value Then
                _holeRadius = value
                If _chargeRadius > _holeRadius + CHARGE_LENGTH_TOLERANCE Then
                    ChargeRadius = Double.PositiveInfinity
                End If
                ' While fully coupled, the stored charge radius must follow the hole, because the
                ' infinite marker is never written to LoadingParameters.
                If Double.IsPositiveInfinity(_chargeRadius) Then
                    _loadingParameters.ChargeRadius = _holeRadius
                End If
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(HOLE_RADIUS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const CHARGE_RADIUS_PROPERTY_IDENTIFIER As String = "ChargeRadius"
    Private _chargeRadius As Double
    ''' <summary>
    ''' A read/write property for the charge radius. Note that setting this to a value that's larger than HoleRadius results in ChargeRadius being set to Double.PositiveInfinity.
    ''' </summary>
    Public Property ChargeRadius As Double
        Get
            Return _chargeRadius
        End Get
        Set(ByVal value As Double)
            ' Assignments within tolerance of the current value are ignored unless the current
            ' value is NaN. Setting infinity twice is also ignored: Inf - Inf is NaN, and Abs(NaN)
            ' > tolerance is False.
            If Not Double.IsNaN(_chargeRadius) AndAlso Not (Math.Abs(_chargeRadius - value) > CHARGE_LENGTH_TOLERANCE) Then Exit Property

            _chargeRadius = value
            ' A NaN hole radius disables the clamp, so any finite charge radius is kept as
            ' decoupled.
            If Not Double.IsNaN(_holeRadius) And _chargeRadius > _holeRadius + CHARGE_LENGTH_TOLERANCE Then
                _chargeRadius = Double.PositiveInfinity
            End If
            ' An infinite radius means fully coupled. The diameter box then shows the hole's
            ' diameter, and LoadingParameters gets the hole radius instead of infinity. The factor
            ' 2000 converts radius to the box's base-unit diameter, so a radius of 0.05 shows as
            ' 100.
            If Double.IsPositiveInfinity(_chargeRadius) Then
                chargeCouplingCombobox.SelectedEnumValue = ChargeCoupling.FullyCoupled
                If Not Double.IsNaN(_holeRadius) Then
                    chargeDiameterDoubleUnitInput3Textbox.BaseValue = _holeRadius * 2000.0
                    _loadingParameters.ChargeRadius = _holeRadius
                End If
            Else
                chargeCouplingCombobox.SelectedEnumValue = ChargeCoupling.Decoupled
                chargeDiameterDoubleUnitInput3Textbox.BaseValue = _chargeRadius * 2000.0
                _loadingParameters.ChargeRadius = _chargeRadius
            End If
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(CHARGE_RADIUS_PROPERTY_IDENTIFIER))
        End Set
    End Property

    ''' <summary>
    ''' Only applied while the diameter panel is visible, which is the decoupled case. Dividing by
    ''' 2000 inverts the radius-to-diameter conversion used in the ChargeRadius setter.
    ''' </summary>
    Private Sub chargeDiameterDoubleUnitInput3Textbox_Validated(sender As Object, e As EventArgs) Handles chargeDiameterDoubleUnitInput3Textbox.Validated
        If chargeDiameterPanel.Visible Then ChargeRadius = chargeDiameterDoubleUnitInput3Textbox.BaseValue / 2000.0
    End Sub

    ''' <summary>
    ''' Choosing Decoupled starts the charge at the full hole radius, which is the largest value the
    ''' ChargeRadius setter keeps finite. The diameter input is shown only for Decoupled.
    ''' </summary>
    Private Sub ChargeCouplingCombobox_IndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(chargeCouplingCombobox.SelectedEnumValue, ChargeCoupling)
            Case ChargeCoupling.FullyCoupled
                ChargeRadius = Double.PositiveInfinity
            Case Else
                ChargeRadius = _holeRadius
        End Select
        chargeDiameterPanel.Visible = CType(chargeCouplingCombobox.SelectedEnumValue, ChargeCoupling) = ChargeCoupling.Decoupled
    End Sub

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private _displayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return Me._displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Guards against raising PropertyChanged when nothing changed.
            If Me._displayBaseUnits = value Then Return
            Me._displayBaseUnits = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Const LOADING_PARAMETERS_PROPERTY_IDENTIFIER As String = "LoadingParameters"
    Private _loadingParameters As New LoadingParameters
    ''' <summary>
    ''' A read/write property for the LoadingParameters
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LoadingParameters As LoadingParameters
        Get
            Return _loadingParameters
        End Get
        Set(ByVal value As LoadingParameters)
            ' Reassigning the same instance does nothing. Otherwise the old object's bindings are
            ' cleared first, so controls are never bound to two sources at once. Explosive is then
            ' copied before rebinding, and a Nothing value leaves every control unbound and
            ' Explosive unchanged.
            If _loadingParameters Is value Then Exit Property

            If _loadingParameters IsNot Nothing Then
                ClearDataSourceFromTextBoxes()
            End If
            _loadingParameters = value
            If _loadingParameters IsNot Nothing Then
                Me.Explosive = _loadingParameters.Explosive
                BindText()
                BindDataSourceToTextBoxes()
            End If
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(LOADING_PARAMETERS_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Const EXPLOSIVE_PROPERTY_IDENTIFIER As String = "Explosive"
    Private _explosive As UUBase.Common.Core.Explosive
    Private _explosivesPlaceholderLoaded As Boolean
    ''' <summary>
    ''' A read/write property for the explosive
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Explosive As UUBase.Common.Core.Explosive
        Get
            Return _explosive
        End Get
        Set(ByVal value As UUBase.Common.Core.Explosive)
            ' Without a provider, the combobox gets one placeholder explosive whose name is the ID
            ' with "ExplosiveProperty" removed (for example "ABCExplosiveProperty" becomes "ABC").
            ' The flag marks it so EnsureExplosiveinItems replaces it once a provider arrives.
            If _explosive IsNot value Then
                _explosive = value
                If _explosive IsNot Nothing Then
                    If _explosiveProvider Is Nothing Then
                        Dim explosives As New List(Of UUBase.Common.Core.Explosive) From {
                            New UUBase.Common.Core.Explosive With {.Name = _explosive.ID.Replace("ExplosiveProperty", "")}}
                        Me.explosivesCombobox.Initialize(explosives, Me.DisplayBaseUnits)
                        explosivesCombobox.SelectedItem = explosives.First
                        _explosivesPlaceholderLoaded = True
                    Else
                        EnsureExplosiveinItems()
                    End If
                Else
                    ' Clearing the explosive resets the combobox to its first item.
                    EnsureExplosiveinItems()
                    explosivesCombobox.SelectedIndex = 0
                End If

                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER As String = "ExplosiveProvider"
    Private _explosiveProvider As IDisplayProvider(Of UUBase.Common.Core.Explosive)
    ''' <summary>
    ''' A read/write property for the ExplosiveProvider
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ExplosiveProvider As IDisplayProvider(Of UUBase.Common.Core.Explosive)
        Get
            Return _explosiveProvider
        End Get
        Set(ByVal value As IDisplayProvider(Of UUBase.Common.Core.Explosive))
            ' A new provider reloads the combobox items and reselects the current explosive.
            If _explosiveProvider IsNot value Then
                _explosiveProvider = value
                EnsureExplosiveinItems()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

#End Region

#Region "LoadingParameters"

    ''' <summary>
    ''' Each binding uses formatting and OnPropertyChanged update mode, so LoadingParameters is
    ''' written as each control property changes rather than on validation. The last binding ties
    ''' this control's own Explosive property to the source, so explosive changes flow both ways.
    ''' </summary>
    Private Sub BindText()
        Me.plugDistanceDoubleUnitInput3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "PlugDistance", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.loadingDeltaDoubleUnitDisplay3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "LoadingDelta", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.minCollarLengthDoubleUnitInput3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "MinCollarLength", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.deckedCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me._loadingParameters, "Decked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.staggerDecksCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me._loadingParameters, "StaggerDecks", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.minChargeLengthDoubleUnitInput3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "MinChargeLength", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.maxChargeLengthDoubleUnitInput3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "MaxChargeLength", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.inertDeckLengthDoubleUnitInput3Textbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me._loadingParameters, "InertDeckLength", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.DataBindings.Add(New System.Windows.Forms.Binding("Explosive", Me._loadingParameters, "Explosive", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub BindDataSourceToTextBoxes()
    End Sub

    ''' <summary>
    ''' Must clear every collection that BindText adds to, including the control's own DataBindings.
    ''' Otherwise a later BindText would add duplicate bindings for the same properties.
    ''' </summary>
    Private Sub ClearDataSourceFromTextBoxes()
        Me.plugDistanceDoubleUnitInput3Textbox.DataBindings.Clear()
        Me.loadingDeltaDoubleUnitDisplay3Textbox.DataBindings.Clear()
        Me.minCollarLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        Me.deckedCheckBox.DataBindings.Clear()
        Me.staggerDecksCheckBox.DataBindings.Clear()
        Me.minChargeLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        Me.maxChargeLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        Me.inertDeckLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        Me.DataBindings.Clear()
    End Sub

#End Region

#Region "UI Changes"

    ''' <summary>
    ''' The decked checkbox drives both the enabled state of the deck fields and the visibility of
    ''' the stagger and maximum-length panels.
    ''' </summary>
    Private Sub SetDockingVisibility(sender As Object, e As EventArgs)
        StaggerDeckChange()
        Me.staggerDecksPanel.Visible = deckedCheckBox.Checked
        Me.maximumChargeLengthPanel.Visible = deckedCheckBox.Checked
    End Sub

    ''' <summary>
    ''' An empty selection always clears Explosive. A non-empty selection is copied only when a
    ''' provider exists, so picking the placeholder never replaces the real explosive. The product
    ''' button appears only when something is selected.
    ''' </summary>
    Private Sub SetupDisplayProvider(sender As Object, e As EventArgs)
        If explosivesCombobox.SelectedExplosive Is Nothing Then
            Explosive = Nothing
        ElseIf _explosiveProvider IsNot Nothing Then
            Explosive = explosivesCombobox.SelectedExplosive
        End If

        Me.explosiveDatabaseProductButton.Visible = (explosivesCombobox.SelectedExplosive IsNot Nothing)

        If doNotRedisplay Then
            RaiseEvent ShouldReDisplay(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Runs the initial enable-state and item-list setup before allowing ShouldReDisplay to be
    ''' raised.
    ''' </summary>
    Private Sub ChargesParametersControl_Load(sender As Object, e As EventArgs)
        StaggerDeckChange()
        EnsureExplosiveinItems()
        doNotRedisplay = True
    End Sub

    ''' <summary>
    ''' Max charge length, inert deck length and stagger decks are meaningful only for decked holes,
    ''' so they are enabled exactly when the decked box is checked.
    ''' </summary>
    Private Sub StaggerDeckChange()
        Dim controls() As Control = {Me.maxChargeLengthDoubleUnitInput3Textbox,
                                     Me.inertDeckLengthDoubleUnitInput3Textbox,
                                     Me.staggerDecksCheckBox}
        For i = 0 To controls.Length - 1
            controls(i).Enabled = Me.deckedCheckBox.Checked
        Next
    End Sub

    ''' <summary>
    ''' Items are reloaded from the provider only when the combobox is empty or holds just the
    ''' placeholder. DirectCast requires the provider to be a PersistableRepository and throws
    ''' InvalidCastException otherwise.
    ''' </summary>
    Private Sub EnsureExplosiveinItems()
        If (Not explosivesCombobox.Explosives.Any OrElse _explosivesPlaceholderLoaded) AndAlso _explosiveProvider IsNot Nothing Then
            _explosivesPlaceholderLoaded = False
            Me.explosivesCombobox.Initialize(DirectCast(_explosiveProvider, PersistableRepository(Of UUBase.Common.Core.Explosive)).Items, Me.DisplayBaseUnits)
        End If
        If _explosive Is Nothing Then Exit Sub
        ' When no item's UniqueID matches the current explosive, the existing selection is left as
        ' it is. Matching is by UniqueID, not by reference, so an equivalent instance from the
        ' provider is selected.
        If Not explosivesCombobox.Explosives.Any(Function(exp) exp IsNot Nothing AndAlso exp.UniqueID = _explosive.UniqueID) Then Exit Sub
        For Each exp As UUBase.Common.Core.Explosive In Me.explosivesCombobox.Explosives
            If exp IsNot Nothing AndAlso exp.UniqueID = _explosive.UniqueID Then
                Me.explosivesCombobox.SelectedIndex = Me.explosivesCombobox.Explosives.IndexOf(exp)
                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
