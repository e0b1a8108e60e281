' A WinForms user control for editing the settings a StopeLayoutParameters object holds when rings
' are added, with burdens, offsets, ring limit, dumps, azimuths, look direction and dice. Simple
' values move through two-way bindings that push edits to the object as soon as a bound control
' property changes. Dump boxes show angles converted through the drill rig's AngularConverter. The
' object's PropertyChanged events drive refreshes of the dump and azimuth boxes. Two enum combo
' boxes decide which panels are visible. Assigning StopeLayoutParameters is what connects
' everything: it rebinds the controls, moves the event handler and refreshes the displays.
Imports System.ComponentModel
Imports Aegis.Core
Imports Aegis.Extensions
Imports Aegis.Properties
Imports calmeZo.GlobalResources
Imports CalteNor
Imports UUBase.Common.Classes
Imports UUBase.Common.Extensions
Imports UUBase.Common.Math
Imports UUBase.RingGeneration
Imports UUBase.Stopes

Namespace Views.Controls
Public Class AddRingParametersControl
    Implements INotifyPropertyChanged

#Region "Enums"
    ''' <summary>
    ''' Ring placement choices; the LocalizableDescription keys supply the combo box text through
    ''' placementTypeCombobox.Initialize.
    ''' </summary>
    Public Enum PlacementType
        <LocalizableDescription("str_burden_distance_option")>
        BurdenDistance
        <LocalizableDescription("str_existing_rings_option")>
        ExistingRings
    End Enum

    ''' <summary>
    ''' Azimuth choices; picking CustomAzimuth shows the start and end azimuth panel and clears
    ''' PlaceRingsPerpendicular.
    ''' </summary>
    Public Enum AzimuthType
        <LocalizableDescription("str_custom_azimuth")>
        CustomAzimuth
        <LocalizableDescription("str_perpendicular_to_reference_line")>
        PerpendicularToReferenceLine
    End Enum
#End Region

#Region "Events"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Properties"
#Region "DisplayBaseUnits"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private m_DisplayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return m_DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' The event is raised only when the value really changes, so setting the same value
            ' twice notifies listeners once.
            If Not (m_DisplayBaseUnits = value) Then
                m_DisplayBaseUnits = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
#End Region
#Region "StopeLayoutParameters"
    Public Const STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER As String = "StopeLayoutParameters"
    ''' <summary>
    ''' The constructor does not bind this default instance; controls get their bindings only when a
    ''' different instance is assigned through the property.
    ''' </summary>
    Private m_StopeLayoutParameters As New StopeLayoutParameters
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property StopeLayoutParameters As StopeLayoutParameters
        Get
            Return m_StopeLayoutParameters
        End Get
        Set(ByVal value As StopeLayoutParameters)
            ' Reassigning the same instance does nothing, which avoids adding a second set of
            ' bindings and a duplicate handler.
            If Not (m_StopeLayoutParameters Is value) Then
                ' Old bindings and the old handler must go before the swap, or the controls would
                ' keep writing to the previous object and its events would still refresh this
                ' control.
                If m_StopeLayoutParameters IsNot Nothing Then
                    unregisterDataBindings()
                    RemoveHandler m_StopeLayoutParameters.PropertyChanged, AddressOf handleStopeLayoutParametersPropertyChanged
                End If
                m_StopeLayoutParameters = value
                ' Bindings are made before the handler is attached, so events raised while the
                ' bindings push their first values are not handled here.
                registerDataBindings()
                AddHandler m_StopeLayoutParameters.PropertyChanged, AddressOf handleStopeLayoutParametersPropertyChanged
                ' This reapplies the new object's drill rig convention and refreshes the dump and
                ' azimuth boxes, since no DrillRig change event will arrive for an object that
                ' already has one.
                handleStopeLayoutParametersDrillRigPropertyChanged()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads return a new list copied from StopeLayoutParameters.Burden, so changing the returned
    ''' list leaves the parameters unchanged.
    ''' </summary>
    Public Property Burdens As List(Of Double)
        Get
            Return m_StopeLayoutParameters.Burden.ToList()
        End Get
        Set(ByVal value As List(Of Double))
            ' The setter also copies, so later edits to the caller's list do not reach Burden.
            m_Burdens = value
            m_StopeLayoutParameters.Burden = m_Burdens.ToList()
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Private m_Burdens As List(Of Double)

#End Region

#End Region

#Region "Methods"
    Public Sub New()
        InitializeComponent()
        ' Rings are placed at burden distances and square to the reference line until the user picks otherwise.
        placementTypeCombobox.Initialize(GetType(PlacementType), PlacementType.BurdenDistance)
        azimuthTypeCombobox.Initialize(GetType(AzimuthType), AzimuthType.PerpendicularToReferenceLine)
    End Sub
    ''' <summary>
    ''' The offsets and ring limit get a minimum base value of 0, so the input boxes keep them from
    ''' going negative.
    ''' </summary>
    Private Sub registerDataBindings()
        burdenUnitNumericDisplayTextbox.DataBindings.Add(New Binding(NameOf(burdenUnitNumericDisplayTextbox.BaseValues), Me, NameOf(Burdens), True, DataSourceUpdateMode.OnPropertyChanged))
        startOffsetDoubleUnitInput3Textbox.DataBindings.Add(New Binding(NameOf(startOffsetDoubleUnitInput3Textbox.BaseValue), StopeLayoutParameters, NameOf(StopeLayoutParameters.StartOffset), True, DataSourceUpdateMode.OnPropertyChanged))
        startOffsetDoubleUnitInput3Textbox.MinBaseValue = 0
        endOffsetDoubleUnitInput3Textbox.DataBindings.Add(New Binding(NameOf(endOffsetDoubleUnitInput3Textbox.BaseValue), StopeLayoutParameters, NameOf(StopeLayoutParameters.EndOffset), True, DataSourceUpdateMode.OnPropertyChanged))
        endOffsetDoubleUnitInput3Textbox.MinBaseValue = 0

        ringLimitCheckBox.DataBindings.Add(New Binding(NameOf(ringLimitCheckBox.Checked), StopeLayoutParameters, NameOf(StopeLayoutParameters.RingLimitEnabled), True, DataSourceUpdateMode.OnPropertyChanged))
        ringLimitDoubleUnitInput.DataBindings.Add(New Binding(NameOf(ringLimitDoubleUnitInput.BaseValue), StopeLayoutParameters, NameOf(StopeLayoutParameters.RingLimit), True, DataSourceUpdateMode.OnPropertyChanged))
        ringLimitDoubleUnitInput.MinBaseValue = 0

        startDumpTextbox.DataBindings.Add(New Binding(NameOf(startDumpTextbox.Value), StopeLayoutParameters, NameOf(StopeLayoutParameters.StartDump), True, DataSourceUpdateMode.OnPropertyChanged))
        endDumpTextbox.DataBindings.Add(New Binding(NameOf(endDumpTextbox.Value), StopeLayoutParameters, NameOf(StopeLayoutParameters.EndDump), True, DataSourceUpdateMode.OnPropertyChanged))

        startAzimuthAngleTextbox.DataBindings.Add(New Binding(NameOf(startAzimuthAngleTextbox.Value), StopeLayoutParameters, NameOf(StopeLayoutParameters.StartAzimuthDegrees), True, DataSourceUpdateMode.OnPropertyChanged))
        endAzimuthAngleTextbox.DataBindings.Add(New Binding(NameOf(endAzimuthAngleTextbox.Value), StopeLayoutParameters, NameOf(StopeLayoutParameters.EndAzimuthDegrees), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The flip look check box is set once here instead of being bound;
        ' handleFlipLookCheckboxCheckedChanged writes the value back to the parameters.
        flipLookCheckBox.Checked = StopeLayoutParameters.FlipLookDirection

        diceCheckBox.DataBindings.Add(New Binding(NameOf(diceCheckBox.Checked), StopeLayoutParameters, NameOf(StopeLayoutParameters.DiceEnabled), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub
    ''' <summary>
    ''' This clears the same controls registerDataBindings binds. The flip look check box is left
    ''' alone because it has no binding.
    ''' </summary>
    Private Sub unregisterDataBindings()
        burdenUnitNumericDisplayTextbox.DataBindings.Clear()
        startOffsetDoubleUnitInput3Textbox.DataBindings.Clear()
        endOffsetDoubleUnitInput3Textbox.DataBindings.Clear()

        ringLimitCheckBox.DataBindings.Clear()
        ringLimitDoubleUnitInput.DataBindings.Clear()

        startDumpTextbox.DataBindings.Clear()
        endDumpTextbox.DataBindings.Clear()
        startAzimuthAngleTextbox.DataBindings.Clear()
        endAzimuthAngleTextbox.DataBindings.Clear()
        diceCheckBox.DataBindings.Clear()
    End Sub
#End Region

    ''' <summary>
    ''' This keeps the azimuth panel visible only for CustomAzimuth and keeps
    ''' PlaceRingsPerpendicular as its opposite.
    ''' </summary>
    Private Sub handleAzimuthTypeComboboxSelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles azimuthTypeCombobox.SelectedIndexChanged
        Dim customAzimuth As Boolean = DirectCast(azimuthTypeCombobox.SelectedEnumValue, AzimuthType) = AzimuthType.CustomAzimuth
        azimuthPanel.Visible = customAzimuth
        ' Perpendicular placement is exactly the case where custom azimuth is not selected.
        StopeLayoutParameters.PlaceRingsPerpendicular = Not customAzimuth
    End Sub
    ''' <summary>
    ''' This runs after a new parameters object is assigned. Unlike the PropertyChanged path, it
    ''' also refreshes the azimuth boxes without inverting them.
    ''' </summary>
    Private Sub handleStopeLayoutParametersDrillRigPropertyChanged()
        If StopeLayoutParameters.DrillRig IsNot Nothing Then
            startDumpTextbox.AngularConvention = StopeLayoutParameters.DrillRig.DumpAngularConvention
            endDumpTextbox.AngularConvention = StopeLayoutParameters.DrillRig.DumpAngularConvention
        End If
        updateDumpControls()
        updateAzimuthControls(False)
    End Sub
    Private Sub handleMaximumRingsCheckboxCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ringLimitCheckBox.CheckedChanged
        maximumRingsPanel.Visible = ringLimitCheckBox.Checked
    End Sub
    ''' <summary>
    ''' This reacts to two property names only: DrillRig updates the dump convention and dump boxes,
    ''' and FlipLookDirection refreshes the azimuth boxes.
    ''' </summary>
    Private Sub handleStopeLayoutParametersPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' The handler detaches itself while it works, so any PropertyChanged raised by these
        ' updates does not re-enter it. It reattaches at the end.
        RemoveHandler StopeLayoutParameters.PropertyChanged, AddressOf handleStopeLayoutParametersPropertyChanged
        ' String.Compare returning 0 means the names match exactly, case included.
        If String.Compare(e.PropertyName, NameOf(StopeLayoutParameters.DrillRig)) = 0 Then
            If StopeLayoutParameters.DrillRig IsNot Nothing Then
                startDumpTextbox.AngularConvention = StopeLayoutParameters.DrillRig.DumpAngularConvention
                endDumpTextbox.AngularConvention = StopeLayoutParameters.DrillRig.DumpAngularConvention
            End If
            updateDumpControls()
        End If
        If String.Compare(e.PropertyName, NameOf(StopeLayoutParameters.FlipLookDirection)) = 0 Then
            updateAzimuthControls(False)
        End If
        AddHandler StopeLayoutParameters.PropertyChanged, AddressOf handleStopeLayoutParametersPropertyChanged
    End Sub
    ''' <summary>
    ''' The public method is called from outside. It shows the burden, ring limit and dump and
    ''' azimuth panels for BurdenDistance, or only the copy-ring-plane tree for ExistingRings.
    ''' </summary>
    Public Sub UpdateControlsWithPlacementType()
        Select Case DirectCast(placementTypeCombobox.SelectedEnumValue, PlacementType)
            Case PlacementType.BurdenDistance
                patternBurdenPanel.Visible = True
                ' The ring limit and azimuth panels follow their own selections, so this restores
                ' what the check box and azimuth combo say.
                maximumRingsPanel.Visible = ringLimitCheckBox.Checked

                copyRingPlaneTreePanel.Visible = False
                dumpAndAzimuthPanel.Visible = True
                azimuthPanel.Visible = DirectCast(azimuthTypeCombobox.SelectedEnumValue, AzimuthType) = AzimuthType.CustomAzimuth
            Case PlacementType.ExistingRings
                patternBurdenPanel.Visible = False
                maximumRingsPanel.Visible = False

                copyRingPlaneTreePanel.Visible = True
                dumpAndAzimuthPanel.Visible = False
                azimuthPanel.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' This converts the rotation angle shown in the box into the dump angle stored in StartDump.
    ''' </summary>
    Private Sub updateStartDumpFromControl(ByVal sender As Object, ByVal e As EventArgs)
        ' No conversion is done until the drill rig has set AngularConvention to an
        ' AngularConverter, since the designer leaves it as Nothing.
        If startDumpTextbox.AngularConvention Is Nothing Then Return
        Dim startDump As Double = DirectCast(startDumpTextbox.AngularConvention, AngularConverter).ConvertRotationRadianToDumpRadian(startDumpTextbox.Value)
        StopeLayoutParameters.StartDump = startDump
    End Sub
    ''' <summary>
    ''' This matches updateStartDumpFromControl for the end dump and also stops while no convention
    ''' is set.
    ''' </summary>
    Private Sub updateEndDumpFromControl(ByVal sender As Object, ByVal e As EventArgs)
        If endDumpTextbox.AngularConvention Is Nothing Then Return
        Dim endDump As Double = DirectCast(endDumpTextbox.AngularConvention, AngularConverter).ConvertRotationRadianToDumpRadian(endDumpTextbox.Value)
        StopeLayoutParameters.EndDump = endDump
    End Sub
    ''' <summary>
    ''' This converts stored dump radians into the rotation radians the boxes show. Only the start
    ''' box's convention is read, since both boxes always get the same converter.
    ''' </summary>
    Private Sub updateDumpControls()
        Dim angularConverter As AngularConverter = CType(startDumpTextbox.AngularConvention, AngularConverter)
        ' Until a rig is chosen the boxes have no dump convention; choosing one shows the dumps.
        If angularConverter Is Nothing Then Return

        Dim rotationStartDump As Double = angularConverter.ConvertDumpRadiansToRotationRadians(StopeLayoutParameters.StartDump)
        startDumpTextbox.Value = rotationStartDump
        Dim rotationEndDump As Double = angularConverter.ConvertDumpRadiansToRotationRadians(StopeLayoutParameters.EndDump)
        endDumpTextbox.Value = rotationEndDump
    End Sub
    ''' <summary>
    ''' The boxes are refreshed with inverted azimuths before FlipLookDirection is stored, so the
    ''' displayed values flip at the moment the check box changes.
    ''' </summary>
    Private Sub handleFlipLookCheckboxCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles flipLookCheckBox.CheckedChanged
        updateAzimuthControls(True)
        StopeLayoutParameters.FlipLookDirection = flipLookCheckBox.Checked
    End Sub
    ''' <summary>
    ''' The values read are in degrees from StartAzimuthDegrees and EndAzimuthDegrees, despite the
    ''' variable names.
    ''' </summary>
    Private Sub updateAzimuthControls(ByVal invert As Boolean)
        Dim startAzimuthRad As Double
        Dim endAzimuthRad As Double
        startAzimuthRad = StopeLayoutParameters.StartAzimuthDegrees
        endAzimuthRad = StopeLayoutParameters.EndAzimuthDegrees
        If invert Then
            ' Inverting adds 180 degrees and wraps with Mod 360. For example, 350 becomes (350 +
            ' 180) Mod 360 = 170, and 90 becomes 270.
            startAzimuthRad = (StopeLayoutParameters.StartAzimuthDegrees + 180) Mod 360
            endAzimuthRad = (StopeLayoutParameters.EndAzimuthDegrees + 180) Mod 360
        End If
        startAzimuthAngleTextbox.Value = startAzimuthRad
        endAzimuthAngleTextbox.Value = endAzimuthRad
    End Sub
End Class
End Namespace
