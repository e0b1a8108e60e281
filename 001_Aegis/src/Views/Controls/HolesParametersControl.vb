' A WinForms user control that edits a ring-generation DrillingParameters object, binding its
' numeric inputs and check boxes to that object's properties and filling a hole-diameter list from
' the assigned DrillRig. Assigning DrillingParameters removes the old bindings, binds to the new
' object and then rebuilds the diameter list and the offset-type selection. Assigning Drill or
' changing DisplayBaseUnits rebuilds the same list. The offset-type combobox ties the rest
' together: when the lists are rebuilt its value is derived from the rig's fixed-pivot flag and
' the parameters' interval flags, and when the user commits a choice the control writes those
' flags back, shows the matching panels and asks a hosting CreateRingSet5 form to regenerate
' rings. The rebuild reads DrillingParameters whenever a rig is present, so a parameters object is
' expected by the time Drill is set.
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources
Imports CalteNor
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.RingGeneration

Namespace Views.Controls
Public Class HolesParametersControl
    Implements INotifyPropertyChanged

    Private ReadOnly _formLoaded As Boolean

#Region "EventHandling"
    ''' <summary>
    ''' Occurs when properties change
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Event DrillParameterLoaded(sender As Object, e As EventArgs)
    Public Event ShouldReDisplay(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Declaration order matters: cmbFixedPivotOrigin is read and written by index, with 0 for the
    ''' drill-region origin and 1 for the reference-point origin.
    ''' </summary>
    Public Enum FixedPivotsOrigin

        <LocalizableDescription("str_fixed_pivot_offset_drill_region")>
        DrillRegion

        <LocalizableDescription("str_fixed_pivot_offset_reference_point")>
        ReferencePoint
    End Enum

    ''' <summary>
    ''' Each value selects a different set of visible panels in SetPanelVisibility and a different
    ''' pair of UseInterval/UseOffsetLine flags on the parameters.
    ''' </summary>
    Public Enum OffsetType

        <LocalizableDescription("str_unrestricted")>
        Unrestricted

        <LocalizableDescription("str_explicit_offset")>
        ExplicitOffset

        <LocalizableDescription("str_offset_line")>
        OffsetLine

        <LocalizableDescription("str_Fixed_Pivots")>
        FixedPivots
    End Enum


#End Region

#Region "DisplayBaseUnitsProperty"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    ''' <summary>
    '''     Gets or sets a value indicating whether [display base units].
    ''' </summary>
    ''' <value>
    '''     <c>true</c> if [display base units]; otherwise, <c>false</c>.
    ''' </value>
    Public Property DisplayBaseUnits() As Boolean
        Set(value As Boolean)
            ' Assigning the current value returns early, so the diameter list is not rebuilt and
            ' no change notification is raised.
            If _displayBaseUnits = value Then Return
            _displayBaseUnits = value

            ' The list is rebuilt before listeners are notified, so a PropertyChanged handler
            ' already sees diameters in the new units.
            OnBaseUnitsChanged()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
        End Set
        Get
            Return _displayBaseUnits
        End Get
    End Property

    Private _displayBaseUnits As Boolean

#End Region

#Region "DrillingParametersProperty"
    Public Const DRILLING_PARAMETERS_PROPERTY_IDENTIFIER As String = "DrillingParameters"
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property DrillingParameters As UUBase.RingGeneration.DrillingParameters
        Set(value As UUBase.RingGeneration.DrillingParameters)
            ' Only reference identity is compared, so a different instance with equal values still
            ' goes through the rebind path.
            If (Me.DrillingParameters Is value) Then
                Return
            End If

            ' WinForms refuses a second binding on the same control property, so the bindings to
            ' the old object must be cleared before BindFields adds new ones; on first assignment
            ' there is nothing to clear.
            If Me._drillingParameters IsNot Nothing Then
                ResetBindings()
            End If

            Me._drillingParameters = value

            ' Binding comes before OnDrillParameterLoaded so the clamp on MaxHoleLength done there
            ' is pushed into the already bound input.
            BindFields()
            OnDrillParameterLoaded()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DRILLING_PARAMETERS_PROPERTY_IDENTIFIER))

        End Set
        Get
            Return Me._drillingParameters
        End Get
    End Property

    Private _drillingParameters As UUBase.RingGeneration.DrillingParameters

#End Region

#Region "DrillProperty"
    Public Const DRILL_PROPERTY_IDENTIFIER As String = "Drill"
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property Drill As DrillRig
        Set(value As DrillRig)
            If (Me.Drill Is value) Then
                Return
            End If

            Me._drill = value

            ' A new rig can offer different diameters, a different maximum hole length and a
            ' different fixed-pivot setting, so the whole list and offset-type state are rebuilt.
            OnBaseUnitsChanged()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DRILL_PROPERTY_IDENTIFIER))
        End Set
        Get
            Return Me._drill
        End Get
    End Property

    Private _drill As DrillRig

#End Region

#Region "DicePatternProperty"
    Public Const DICE_PATTERN_PROPERTY_IDENTIFIER As String = "DicePattern"
    <[Browsable](False)>
    Public Property DicePattern() As Integer
        Set(value As Integer)
            If _dicePattern = value Then Return
            _dicePattern = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DICE_PATTERN_PROPERTY_IDENTIFIER))
        End Set
        Get
            Return _dicePattern
        End Get
    End Property

    Private _dicePattern As Integer
#End Region

#Region "UseOffsetLine"
    Public Const USE_OFFSET_LINE_PROPERTY_IDENTIFIER As String = "UseOffsetLine"

    Public Property UseOffsetLine() As Boolean
        Set(value As Boolean)
            If (_useOffsetLine = value) Then Return
            _useOffsetLine = value

            ' Setting this to True forces the dropdown to Offset Line, but setting it to False
            ' leaves the dropdown unchanged; either way the interval offset input is disabled
            ' while the offset line is in use.
            If (_useOffsetLine) Then offsetTypeCombobox.SelectedEnumValue = OffsetType.OffsetLine

            intervalOffsetDoubleUnitInput3Textbox.Enabled = Not _useOffsetLine

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(USE_OFFSET_LINE_PROPERTY_IDENTIFIER))

        End Set
        Get
            Return _useOffsetLine

        End Get
    End Property

    Private _useOffsetLine As Boolean
#End Region

#Region "OffsetLineSpecified"
    Public Const OFFSET_LINE_SPECIFIED_PROPERTY_IDENTIFIER As String = "OffsetLineSpecified"

    Public Property OffsetLineSpecified As Boolean
        Set(value As Boolean)
            If (_offsetLineSpecified = value) Then Return
            _offsetLineSpecified = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(OFFSET_LINE_SPECIFIED_PROPERTY_IDENTIFIER))
        End Set
        Get
            Return Me._offsetLineSpecified
        End Get
    End Property

    Private _offsetLineSpecified As Boolean
#End Region

#Region "Public Methods"

    'Clears the list of available hole diameters and repopulates them in the hole diameter drop down
    Private Sub OnBaseUnitsChanged()

        ' The base unit is millimetres: the label reads mm when DisplayBaseUnits is True and in
        ' otherwise, and the list is cleared even when no rig is set.
        holeDiameterLabel.Text = If(DisplayBaseUnits, UI_Strings.str_mm, UI_Strings.str_in)
        holeDiameterCombobox.Items.Clear()

        If Drill Is Nothing Then Return

        ' The input's upper bound is set before the stored value is clamped, so the input and the
        ' parameters agree on the rig limit. For example, with a rig maximum of 30 and a stored
        ' 35, the value becomes 30.
        maxHoleLengthDoubleUnitInput3Textbox.MaxBaseValue = Drill.MaximumHoleLength


        'Reconcile the current max hole/ring length value with any rig specifications.
        If (Me.DrillingParameters.MaxHoleLength > Drill.MaximumHoleLength) Then
            Me.DrillingParameters.MaxHoleLength = Drill.MaximumHoleLength
        End If

        For Each drillData As DrillRigHoleDiameter In Drill.AvailableHoleDiameters
            Dim myOptionItem As String

            If (DisplayBaseUnits) Then
                ' Only the displayed text depends on the units; each item's Tag keeps the diameter
                ' in millimetres, which is what the selection handler writes back.
                myOptionItem = drillData.HoleDiameter.ToString()
            Else
                ' For example, a 102 mm diameter becomes about 4.0157 in, then is formatted with
                ' the str_mmFormat resource string.
                Dim holeDiameterInAppropriateUnits As Double = Length.Convert(drillData.HoleDiameter, Length.Unit.Millimeter, Length.Unit.Inch)
                myOptionItem = holeDiameterInAppropriateUnits.ToString(UI_Strings.str_mmFormat)
            End If
            Dim newItem As New ComboBoxItem() With {.Text = myOptionItem, .Tag = drillData.HoleDiameter}
            holeDiameterCombobox.Items.Add(newItem)

            ' If several diameters match, the last match stays selected.
            If (DrillingParameters.HoleDiameter = drillData.HoleDiameter) Then
                holeDiameterCombobox.SelectedItem = newItem
            End If
        Next

        'Set selected item
        If (holeDiameterCombobox.SelectedItem Is Nothing AndAlso
            holeDiameterCombobox.Items.Count > 0) Then
            holeDiameterCombobox.SelectedItem = holeDiameterCombobox.Items(0)
        End If

        ' The rig's fixed-pivot flag takes priority over the interval flags on the parameters.
        ' This branching is the inverse of the flag writes in
        ' _offsetTypeCombobox_SelectionChangeCommitted.
        If (Me.Drill.UseFixedPivots) Then

            Me.offsetTypeCombobox.SelectedEnumValue = OffsetType.FixedPivots

            ' True maps to index 1 and False to index 0, matching the reverse mapping in
            ' cmbFixedPivotOrigin_SelectionChangeCommitted.
            cmbFixedPivotOrigin.SelectedIndex = If(
                Me.DrillingParameters.IsDrillRegionAlignedReferencePoint, 1, 0)

        ElseIf (Me.DrillingParameters.UseInterval) Then
            If (Me.DrillingParameters.UseOffsetLine) Then
                Me.offsetTypeCombobox.SelectedEnumValue = OffsetType.OffsetLine
            Else
                Me.offsetTypeCombobox.SelectedEnumValue = OffsetType.ExplicitOffset
            End If
        Else
            Me.offsetTypeCombobox.SelectedEnumValue = OffsetType.Unrestricted
        End If

        ' Setting SelectedEnumValue in code does not reach the committed-selection handler, so the
        ' panels have to be updated here directly.
        SetPanelVisibility(CType(offsetTypeCombobox.SelectedEnumValue, HolesParametersControl.OffsetType))
    End Sub

    ''' <summary>
    ''' Excludes Offset Line and resets the selection to Fixed Pivots when the rig uses them,
    ''' otherwise to Unrestricted. It neither updates the panels nor writes to DrillingParameters.
    ''' </summary>
    Public Sub ExcludeOffsetLineOffsetType()
        'remove 'Offset Line' from 'Offset Type' dropdown
        offsetTypeCombobox.ExcludedEnums = (New [Enum]() {OffsetType.OffsetLine}).ToList()

        If (Drill Is Nothing OrElse Not Drill.UseFixedPivots) Then
            'set offset type to 'unrestricted'
            offsetTypeCombobox.Initialize(GetType(OffsetType), OffsetType.Unrestricted, 0)
        Else
            'set offset type to 'fixed pivots'
            offsetTypeCombobox.Initialize(GetType(OffsetType), OffsetType.FixedPivots, 0)
        End If
    End Sub

    ''' <summary>
    ''' Restores the full set of offset types and resets the selection the same way as
    ''' ExcludeOffsetLineOffsetType; a missing rig and a rig without fixed pivots both give
    ''' Unrestricted.
    ''' </summary>
    Public Sub IncludeOffsetLineOffsetType()
        'include 'Offset Line' in 'Offset Type' dropdown
        offsetTypeCombobox.ExcludedEnums = New List(Of [Enum])
        If (Drill Is Nothing) Then
            offsetTypeCombobox.Initialize(GetType(OffsetType), OffsetType.Unrestricted, 0)
        ElseIf (Not Drill.UseFixedPivots) Then
            offsetTypeCombobox.Initialize(GetType(OffsetType), OffsetType.Unrestricted, 0)
        Else
            offsetTypeCombobox.Initialize(GetType(OffsetType), OffsetType.FixedPivots, 0)
        End If

    End Sub

#End Region

#Region "CollapsableEventHandlers"

    Private Sub _rotationDoubleUnitInput3Textbox_Load(sender As Object, e As EventArgs) _
        Handles rotationDoubleUnitInput3Textbox.Load

        If Not _formLoaded Then Return

        BindFields()
    End Sub

    'Hooks up each textbox with its associated field from the DrillingParameters
    Private Sub BindFields()

        'Drilling Parameters Fields
        minHoleLengthDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "MinHoleLength", True, DataSourceUpdateMode.OnPropertyChanged)
        maxHoleLengthDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "MaxHoleLength", True, DataSourceUpdateMode.OnPropertyChanged)
        toeSpacingDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "MinContactSpacing", True, DataSourceUpdateMode.OnPropertyChanged)
        minCollarSpacingDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "CollarSpacing", True, DataSourceUpdateMode.OnPropertyChanged)
        rotationDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "Rotation", True, DataSourceUpdateMode.OnPropertyChanged)
        minAngleDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "MinAngle", True, DataSourceUpdateMode.OnPropertyChanged)
        maxAngleDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "MaxAngle", True, DataSourceUpdateMode.OnPropertyChanged)

        'Drilling Parallel Holes Checkbox
        parallelHolesCheckBox.DataBindings.Add("Checked", DrillingParameters, "ParallelHoles", True, DataSourceUpdateMode.OnPropertyChanged)

        ignoreContactsCheckBox.DataBindings.Add("Checked", DrillingParameters, "IgnoreContacts", True, DataSourceUpdateMode.OnPropertyChanged)
        extendToBreakthroughCheckBox.DataBindings.Add("Checked", DrillingParameters, "ShouldExtendRingsToDrillRegion", True, DataSourceUpdateMode.OnPropertyChanged)

        'Offset Interval Fields
        intervalWidthDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "WidthInterval", True, DataSourceUpdateMode.OnPropertyChanged)
        intervalOffsetDoubleUnitInput3Textbox.DataBindings.Add("BaseValue", DrillingParameters, "OffsetInterval", True, DataSourceUpdateMode.OnPropertyChanged)

        oreContactOffsetInput.DataBindings.Add("BaseValue", DrillingParameters, "OreContactOffset", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub



    ''' <summary>
    ''' Clears every binding that BindFields adds, so the two methods can be called as a pair when
    ''' the parameters object is replaced.
    ''' </summary>
    Private Sub ResetBindings()

        'Drilling Parameters Fields
        minHoleLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        maxHoleLengthDoubleUnitInput3Textbox.DataBindings.Clear()
        toeSpacingDoubleUnitInput3Textbox.DataBindings.Clear()
        minCollarSpacingDoubleUnitInput3Textbox.DataBindings.Clear()
        rotationDoubleUnitInput3Textbox.DataBindings.Clear()
        minAngleDoubleUnitInput3Textbox.DataBindings.Clear()
        maxAngleDoubleUnitInput3Textbox.DataBindings.Clear()

        parallelHolesCheckBox.DataBindings.Clear()
        ignoreContactsCheckBox.DataBindings.Clear()
        extendToBreakthroughCheckBox.DataBindings.Clear()

        intervalWidthDoubleUnitInput3Textbox.DataBindings.Clear()
        intervalOffsetDoubleUnitInput3Textbox.DataBindings.Clear()

        oreContactOffsetInput.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs after BindFields in the DrillingParameters setter, so DrillParameterLoaded subscribers
    ''' see a fully bound control with its diameter list and offset type already set.
    ''' </summary>
    Private Sub OnDrillParameterLoaded()
        'Fill the hole diameter dropdown
        OnBaseUnitsChanged()

        RaiseEvent DrillParameterLoaded(Me, New EventArgs())
    End Sub

    Private Sub _holeDiameterCombobox_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles holeDiameterCombobox.SelectionChangeCommitted

        ' Nothing is written when the list is empty or nothing is selected.
        If (holeDiameterCombobox.SelectedItem Is Nothing) Then Return
        ' The Tag holds the millimetre diameter stored in OnBaseUnitsChanged, so the value written
        ' back does not depend on the units shown.
        Dim holeDiameter As Double = DirectCast(CType(holeDiameterCombobox.SelectedItem, ComboBoxItem).Tag, Double)

        DrillingParameters.HoleDiameter = holeDiameter

    End Sub

    ''' <summary>
    ''' Explicit Offset shows the width and offset panels, Offset Line shows only the width panel,
    ''' Fixed Pivots shows only the pivot panel, and Unrestricted hides all three.
    ''' </summary>
    Private Sub SetPanelVisibility(selectedOffsetType As OffsetType)
        offsetWidthPanel.Visible = selectedOffsetType = OffsetType.ExplicitOffset OrElse selectedOffsetType = OffsetType.OffsetLine

        offsetPanel.Visible = OffsetType.ExplicitOffset = selectedOffsetType
        fixedPivotPanel.Visible = HolesParametersControl.OffsetType.FixedPivots = selectedOffsetType
    End Sub

    Private Sub _offsetTypeCombobox_SelectionChangeCommitted(sender As Object, e As EventArgs) _
        Handles offsetTypeCombobox.SelectionChangeCommitted

        Dim selectedOffsetType As HolesParametersControl.OffsetType = CType(offsetTypeCombobox.SelectedEnumValue, OffsetType)

        ' When it runs, the UseOffsetLine setter also enables or disables the interval offset
        ' input.
        If (_formLoaded) Then UseOffsetLine = selectedOffsetType = OffsetType.OffsetLine

        Me.SetPanelVisibility(selectedOffsetType)

        ' Explicit Offset and Offset Line both use intervals and differ only in UseOffsetLine.
        ' Unrestricted and Fixed Pivots clear both flags.
        Me.DrillingParameters.UseInterval =
            selectedOffsetType = OffsetType.ExplicitOffset OrElse selectedOffsetType = OffsetType.OffsetLine

        Me.DrillingParameters.UseOffsetLine = selectedOffsetType = OffsetType.OffsetLine

        ' This writes to the rig object rather than the parameters, so anything else holding the
        ' same DrillRig sees the change. Without a rig nothing is written.
        If (Me.Drill IsNot Nothing) Then Me.Drill.UseFixedPivots = selectedOffsetType = OffsetType.FixedPivots

        ' Ring regeneration happens only when the control sits on a CreateRingSet5 form; on any
        ' other form the flags are still written but nothing is regenerated.
        Dim generator = TryCast(ParentForm, CreateRingSet5)

        If (generator Is Nothing) Then Return

        generator.ForceRegenerateRings()

    End Sub

#Region "Fixed pivots"

    ''' <summary>
    ''' Opens the pivot dialog through the host form; on any other parent form the click does
    ''' nothing.
    ''' </summary>
    Private Sub cmdFixedPivot_Click(sender As Object, e As EventArgs) Handles btnFixedPivot.Click
        Dim generator As CreateRingSet5

        generator = TryCast(ParentForm, CreateRingSet5)

        If Not generator Is Nothing Then

            generator.OpenFixedPivotsDialog()

        End If

    End Sub

    Private Sub cmbFixedPivotOrigin_SelectionChangeCommitted(sender As Object, e As EventArgs) _
        Handles cmbFixedPivotOrigin.SelectionChangeCommitted

        ' Any index other than 0 counts as the reference-point origin.
        Me.DrillingParameters.IsDrillRegionAlignedReferencePoint = Me.cmbFixedPivotOrigin.SelectedIndex <> 0

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' This runs for both user and binding changes to the check box, so the ore-contact offset
    ''' input stays disabled whenever contacts are ignored.
    ''' </summary>
    Private Sub IgnoreContactsCheckBox_CheckedChanged(sender As Object, e As EventArgs) _
        Handles ignoreContactsCheckBox.CheckedChanged

        oreContactOffsetInput.Enabled = Not ignoreContactsCheckBox.Checked
    End Sub

End Class

End Namespace
