' Handlers for this form's parameter controls, plus routines that fill its line, stope-limit and
' drill-rig comboboxes. Most parameter changes end the same way: they set `initializing` to True
' and call `regenerateRingSet`, so the ring set is rebuilt from the current control values.
' Drill-direction and angle handlers write `_DrillDirection_StartAngle` and
' `_DrillDirection_EndAngle`, which that rebuild reads as shared form state. Each combobox fill
' detaches its selection handler, rebuilds the items, selects the entry matching the form's
' current field (`_stopeOutline`, `_referenceLine`, `_offsetLine`, `_targetLine`, `_Drill`), then
' reattaches the handler. This keeps refills from counting as user selections.
Imports System.ComponentModel
Imports Aegis.Extensions
Imports Aegis.Views.Controls.RingSetParametersControl
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Strings
Imports UU_CAD
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Data.Core

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Ring set whose ID the name handler keeps unique; handlers that touch it do nothing while it
    ''' is Nothing.
    ''' </summary>
    Private ringSetBuffer As RingSet
    Private currentRingSet As RingSet
    ''' <summary>
    ''' Index of the selected ring within RingEntities. When both ring sets exist, the value from
    ''' currentRingSet wins because it is assigned last.
    ''' </summary>
    Private currentRingIndex As Integer
    ''' <summary>
    ''' Set to True just before each regenerateRingSet call in this file.
    ''' </summary>
    Private initializing As Boolean


#Region "Event Handlers"
    ''' <summary>
    ''' Hides all three direction panels, then shows only the one the chosen direction needs.
    ''' Switching from TargetLine to UpHoles therefore leaves no panel visible. Fixed directions set
    ''' both angles here; custom directions take their angles from the angle textbox handlers
    ''' further down.
    ''' </summary>
    Private Sub frmCreateRingSet4_BeginRingSetDefinitionRequested(sender As Object, e As EventArgs)

        Dim direction As DrillDirection

        direction = DirectCast(RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, DrillDirection)

        RingSetParametersControl.targetLinePanel.Visible = False
        RingSetParametersControl.startEndAnglePanel.Visible = False
        RingSetParametersControl.anglePanel.Visible = False

        Select Case direction
            Case DrillDirection.CustomAngle
                RingSetParametersControl.anglePanel.Visible = True
            Case DrillDirection.CustomStartEndAngle
                RingSetParametersControl.startEndAnglePanel.Visible = True
            Case DrillDirection.DownHoles
                ' Down holes use π for both start and end, a half turn from the up-hole value of 0
                ' below.
                _DrillDirection_StartAngle = System.Math.PI
                _DrillDirection_EndAngle = System.Math.PI
            Case DrillDirection.UpHoles
                _DrillDirection_StartAngle = 0
                _DrillDirection_EndAngle = 0
            Case DrillDirection.TargetLine
                RingSetParametersControl.targetLinePanel.Visible = True
        End Select

        ' Every recompute path in this region raises this flag immediately before regenerateRingSet;
        ' keep that order when adding new triggers.
        initializing = True
        regenerateRingSet()

    End Sub

    ''' <summary>
    ''' Recomputes the ring set without touching the direction panels or angles.
    ''' </summary>
    Private Sub CreateRingSet4_BeginRingSetDefinitionRequested(sender As Object, e As EventArgs)

        initializing = True
        regenerateRingSet()

    End Sub
    ''' <summary>
    ''' Each preset view button acts only when the owner form is Main; with any other owner, or
    ''' none, the click does nothing.
    ''' </summary>
    Private Sub frmCreateRingSet4_DefaultView1ButtonPressed(sender As Object, e As EventArgs) Handles DefaultView1Button.Click

        If TypeOf Owner Is Main Then
            CType(Owner, Main).DisplayPresetConfiguration(Main.DisplayConfigurations.View1)
        End If

    End Sub
    Private Sub frmCreateRingSet4_DefaultView2ButtonPressed(sender As Object, e As EventArgs) Handles DefaultView2Button.Click

        If TypeOf Owner Is Main Then
            CType(Owner, Main).DisplayPresetConfiguration(Main.DisplayConfigurations.View2)
        End If

    End Sub
    Private Sub frmCreateRingSet4_DefaultView3ButtonPressed(sender As Object, e As EventArgs) Handles DefaultView3Button.Click

        If TypeOf Owner Is Main Then
            CType(Owner, Main).DisplayPresetConfiguration(Main.DisplayConfigurations.View3)
        End If

    End Sub
    Private Sub frmCreateRingSet4_DefaultView4ButtonPressed(sender As Object, e As EventArgs) Handles DefaultView4Button.Click

        If TypeOf Owner Is Main Then
            CType(Owner, Main).DisplayPresetConfiguration(Main.DisplayConfigurations.View4)
        End If

    End Sub
    Private Sub frmCreateRingSet4_DefaultView5ButtonPressed(sender As Object, e As EventArgs) Handles DefaultView5Button.Click

        If TypeOf Owner Is Main Then
            CType(Owner, Main).DisplayPresetConfiguration(Main.DisplayConfigurations.View5)
        End If

    End Sub
    ''' <summary>
    ''' The burden dialog is modal and owned by this form. Only an OK result triggers a rebuild;
    ''' Using disposes the dialog either way.
    ''' </summary>
    Private Sub frmCreateRingSet4_BurdenButtonPressed(sender As Object, e As EventArgs) Handles BurdenTypeButton.Click

        Using bMode As New BurdenMode(_global)
            If bMode.ShowDialog(Me) = DialogResult.OK Then
                initializing = True
                regenerateRingSet()
            End If
        End Using

    End Sub
    ''' <summary>
    ''' With the first scenario entry selected, the typed new scenario name becomes the current
    ''' scenario's ID, if a scenario exists.
    ''' </summary>
    Private Sub frmCreateRingSet4_CommitSet(sender As Object, e As EventArgs)

        If RingSetParametersControl.scenarioCombobox.SelectedIndex = 0 Then
            If Not currentScenario Is Nothing Then currentScenario.ID = RingSetParametersControl.newScenarioNameTextbox.Text
        End If

    End Sub
    ''' <summary>
    ''' Replaces the typed name with one not already used by a ring set in the active scenario.
    ''' GetUniqueName compares against the list of existing IDs.
    ''' </summary>
    Private Sub frmCreateRingSet4_ActiveRingSetChanged(sender As Object, e As EventArgs)

        If ringSetBuffer Is Nothing Then Exit Sub

        Dim name = RingSetParametersControl.ringSetNameTextbox.Text
        Dim names = (From rs As RingSet In _global.ActiveProject.ActiveScenario.RingSets Select rs.ID).ToList
        Dim uniqueName = name.GetUniqueName(names, True, 0, False)

        ' The handler detaches itself from Validated while writing the adjusted text back, so the
        ' write cannot re-enter it.
        RemoveHandler RingSetParametersControl.ringSetNameTextbox.Validated, AddressOf frmCreateRingSet4_ActiveRingSetChanged
        RingSetParametersControl.ringSetNameTextbox.Text = uniqueName
        AddHandler RingSetParametersControl.ringSetNameTextbox.Validated, AddressOf frmCreateRingSet4_ActiveRingSetChanged

        ' The buffer's ID is set to the adjusted name, not the raw textbox text, so both always
        ' agree.
        ringSetBuffer.ID = uniqueName

    End Sub
    Private Sub ringSetParametersControl_DrillDirectionSelectedAngleSetting(sender As Object, e As EventArgs)

        _DrillDirection_StartAngle = RingSetParametersControl.DrillDirectionStartAngleTextBox.Value
    End Sub
    Private Sub ringSetParametersControl_DrillDirectionSelectedEndAngleSetting(sender As Object, e As EventArgs)

        _DrillDirection_EndAngle = RingSetParametersControl.DrillDirectionEndAngleTextBox.Value
    End Sub
    ''' <summary>
    ''' A single-angle setting gives start and end the same value, so the ring has one drill angle.
    ''' </summary>
    Private Sub ringSetParametersControl_DrillDirectionSelectedSingleAngleSetting(sender As Object, e As EventArgs)

        _DrillDirection_StartAngle = RingSetParametersControl.DrillDirectionAngleTextbox.Value
        _DrillDirection_EndAngle = RingSetParametersControl.DrillDirectionAngleTextbox.Value
    End Sub
    Private Sub holesDrillingParametersControl_DrillingParametersChanged(sender As Object, e As EventArgs)

        ' Only a HoleRadius change from the holes control's drilling parameters is copied to the
        ' charges control; the name check ignores case. Any other change skips the copy but still
        ' triggers the rebuild below.
        If sender.Equals(HolesParametersControl.DrillingParameters) AndAlso TypeOf e Is PropertyChangedEventArgs AndAlso String.Compare(CType(e, PropertyChangedEventArgs).PropertyName, "HoleRadius", True) = 0 Then
            ChargesParametersControl.HoleRadius = HolesParametersControl.DrillingParameters.HoleRadius
        End If
        initializing = True
        regenerateRingSet()

    End Sub
    ''' <summary>
    ''' Copies the hole radius without checking which property changed.
    ''' </summary>
    Private Sub ChargesHoleRadiusPropertyChanged(sender As Object, e As EventArgs)

        ChargesParametersControl.HoleRadius = HolesParametersControl.DrillingParameters.HoleRadius

    End Sub
    ''' <summary>
    ''' Runs for either ring set that exists, so the stored index follows whichever set the
    ''' selection belongs to.
    ''' </summary>
    Private Sub ringSetEntitiesComboBox_SelectionChanged(sender As Object, e As EventArgs)

        If ringSetBuffer IsNot Nothing Then
            currentRingIndex = ringSetBuffer.RingEntities.IndexOf(ringSetBuffer.SelectedRing)
        End If
        If currentRingSet IsNot Nothing Then
            currentRingIndex = currentRingSet.RingEntities.IndexOf(currentRingSet.SelectedRing)
        End If

    End Sub
#End Region

#Region "Navigation: Support Methods"
    ''' <summary>
    ''' populates the stope limit combobox
    ''' </summary>
    Private Sub InitializeStopeLimitComboBox()

        'Define local values
        Dim meshID As LabelItem
        ' The "(None)" item is added after the meshes, so it is always the last entry.
        Dim noSelectionItem As LabelItem

        'Prevent events reacting to the combobox from firing
        RemoveHandler RingSetParametersControl.stopeLimitCombobox.SelectedIndexChanged, AddressOf stopeLimitCombobox_SelectionChanged

        'Clear the combo box
        RingSetParametersControl.stopeLimitCombobox.Items.Clear()

        'Add the values to the combobox
        For Each mesh In _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline)
            ' Tag holds the mesh object itself; Text shows only its Id.
            meshID = New LabelItem With {.Text = mesh.Id, .Tag = mesh}
            RingSetParametersControl.stopeLimitCombobox.Items.Add(meshID)
            ' Matching uses reference identity, so only the exact object held in _stopeOutline is
            ' preselected.
            If _stopeOutline Is mesh Then
                RingSetParametersControl.stopeLimitCombobox.SelectedItem = meshID
            End If
        Next

        'Add option for no selection
        noSelectionItem = New LabelItem With {.Text = My.Resources.UI_Strings.str_None_between_parenthesis}
        RingSetParametersControl.stopeLimitCombobox.Items.Add(noSelectionItem)
        ' If no mesh matched, for example when _stopeOutline is Nothing, "(None)" is selected, so
        ' the combobox always ends up with a selection.
        If RingSetParametersControl.stopeLimitCombobox.SelectedItem Is Nothing Then RingSetParametersControl.stopeLimitCombobox.SelectedItem = noSelectionItem

        'Restore combobox selection change handling
        AddHandler RingSetParametersControl.stopeLimitCombobox.SelectedIndexChanged, AddressOf stopeLimitCombobox_SelectionChanged

    End Sub
    ''' <summary>
    ''' populates the reference line combobox with the project paths in the project
    ''' </summary>
    Private Sub InitializeReferenceLineCombobox()

        'Define local variables
        Dim meshID As LabelItem

        'Prevent events reacting to the combobox from firing
        RemoveHandler RingSetParametersControl.referenceLineCombobox.SelectedIndexChanged, AddressOf referenceLineCombobox_SelectionChanged

        'Clear the combo box
        RingSetParametersControl.referenceLineCombobox.Items.Clear()

        ' The reference list has no "(None)" entry. If _referenceLine is not among these paths,
        ' the combobox is left with no selection.
        Dim projectPaths As List(Of AegisPath) = _global.ActiveProject.GetProjectPaths()

        'Add the values to the combobox
        For Each path In projectPaths
            ' Paths currently used as offset or target line are left out, so one path cannot be
            ' shown in two roles at once.
            If path IsNot _offsetLine AndAlso path IsNot _targetLine Then
                meshID = New LabelItem With {.Text = path.Id}
                meshID.Tag = path
                RingSetParametersControl.referenceLineCombobox.Items.Add(meshID)
                ' Uses Object.Equals rather than the reference checks used by the other fills, so
                ' a path's own equality override decides the match.
                If Equals(_referenceLine, path) Then
                    RingSetParametersControl.referenceLineCombobox.SelectedItem = meshID
                End If
            End If
        Next

        'Restore combobox selection change handling
        AddHandler RingSetParametersControl.referenceLineCombobox.SelectedIndexChanged, AddressOf referenceLineCombobox_SelectionChanged

    End Sub
    ''' <summary>
    ''' populates the offset line combobox
    ''' </summary>
    Private Sub InitializeOffsetLineCombobox()

        'Define local variables
        Dim noSelectionItem As LabelItem
        Dim offsetLineLabelItem As LabelItem
        ' The query is lazy: it runs when the loop below enumerates it, against CADPaths as they
        ' are at that moment.
        Dim ojectPaths = (From path In _global.ActiveProject.CADPaths Where TypeOf path Is AegisPath)

        'Prevent events reacting to the combobox from firing
        RemoveHandler RingSetParametersControl.offsetLineCombobox.SelectedIndexChanged, AddressOf offsetLineCombobox_SelectionChanged

        'Clear the combo box
        RingSetParametersControl.offsetLineCombobox.Items.Clear()

        'Add the values to the combobox
        For Each projectPath As AegisPath In ojectPaths
            ' Offset candidates exclude any path the project holds as a reference line, plus the
            ' paths currently chosen as reference and target line.
            If Not _global.ActiveProject.ContainsReferenceLine(projectPath) AndAlso projectPath IsNot _referenceLine AndAlso
                projectPath IsNot _targetLine Then
                offsetLineLabelItem = New LabelItem With {.Text = projectPath.Id}
                offsetLineLabelItem.Tag = projectPath
                RingSetParametersControl.offsetLineCombobox.Items.Add(offsetLineLabelItem)
                If _offsetLine Is projectPath Then
                    RingSetParametersControl.offsetLineCombobox.SelectedItem = offsetLineLabelItem
                End If
            End If
        Next

        'Set the corresponding paths in the offset path combobox
        UpdateOffsetLineOffsetType()

        'Add option for no selection
        noSelectionItem = New LabelItem With {.Text = My.Resources.UI_Strings.str_None_between_parenthesis}
        ' UpdateOffsetLineOffsetType runs before this item is added. At that point the selection
        ' may still be Nothing if no path matched _offsetLine.
        RingSetParametersControl.offsetLineCombobox.Items.Add(noSelectionItem)
        If RingSetParametersControl.offsetLineCombobox.SelectedItem Is Nothing Then RingSetParametersControl.offsetLineCombobox.SelectedItem = noSelectionItem

        'Restore combobox selection change handling
        AddHandler RingSetParametersControl.offsetLineCombobox.SelectedIndexChanged, AddressOf offsetLineCombobox_SelectionChanged

    End Sub
    ''' <summary>
    ''' populates the target line combobox
    ''' </summary>
    Private Sub InitializeTargetLineCombobox()

        'Define local variables
        Dim noSelectionItem As LabelItem
        Dim targetLineLabelItem As LabelItem
        ' The explicitly typed range variable casts every CADPaths element to CADLinearPath before
        ' the AegisPath filter is applied.
        Dim projectPaths = From path As CADLinearPath In _global.ActiveProject.CADPaths Where TypeOf path Is AegisPath

        'Prevent events reacting to the combobox from firing
        RemoveHandler RingSetParametersControl.targetLineCombobox.SelectedIndexChanged, AddressOf targetLineCombobox_SelectionChanged

        'Clear the combo box
        RingSetParametersControl.targetLineCombobox.Items.Clear()

        'Add the values to the combobox
        For Each projectPath As AegisPath In projectPaths
            ' These are the same exclusions as the offset fill, with the current offset line
            ' taking the target line's place.
            If Not _global.ActiveProject.ContainsReferenceLine(projectPath) AndAlso (projectPath IsNot _referenceLine AndAlso
                projectPath IsNot _offsetLine) Then
                targetLineLabelItem = New LabelItem With {.Text = projectPath.Id}
                targetLineLabelItem.Tag = projectPath
                RingSetParametersControl.targetLineCombobox.Items.Add(targetLineLabelItem)
                If projectPath Is _targetLine Then
                    RingSetParametersControl.targetLineCombobox.SelectedItem = targetLineLabelItem
                End If
            End If
        Next

        'Add option for no selection
        noSelectionItem = New LabelItem With {.Text = My.Resources.UI_Strings.str_None_between_parenthesis}
        RingSetParametersControl.targetLineCombobox.Items.Add(noSelectionItem)
        If RingSetParametersControl.targetLineCombobox.SelectedItem Is Nothing Then RingSetParametersControl.targetLineCombobox.SelectedItem = noSelectionItem

        'Restore combobox selection change handling
        AddHandler RingSetParametersControl.targetLineCombobox.SelectedIndexChanged, AddressOf targetLineCombobox_SelectionChanged

    End Sub
    ''' <summary>
    ''' populates the drill rig combobox
    ''' </summary>
    Private Sub InitializeDrillRigComboBox()

        'Define local eariables
        Dim initialized As Boolean

        'Remove initialization event
        RemoveHandler RingSetParametersControl.DrillRigCombobox.SelectedIndexChanged, AddressOf DrillRigCombobox_SelectionChanged
        ' The drill list is loaded only once, when a provider exists and the list is still empty.
        ' DirectCast throws if the provider is not a PersistableRepository(Of DrillRig).
        If _global.DrillProvider IsNot Nothing AndAlso RingSetParametersControl.DrillRigCombobox.Drills.Count = 0 Then
            ' The drill list is passed together with DisplayBaseUnits, which the combobox uses for
            ' its values.
            RingSetParametersControl.DrillRigCombobox.Initialize(DirectCast(_global.DrillProvider, PersistableRepository(Of DrillRig)).Items, DisplayBaseUnits, False)
        End If

        ' Stays False unless a drill with _Drill's UniqueID is found and selected below.
        initialized = False

        'Use the current ring's drill rig
        If _Drill IsNot Nothing AndAlso RingSetParametersControl.DrillRigCombobox.Drills.Where(Function(d) d.Equals(_Drill) = True).Count > 0 Then
            For Each drill As UUBase.Common.Core.DrillRig In RingSetParametersControl.DrillRigCombobox.Drills
                If drill IsNot Nothing AndAlso drill.UniqueID = _Drill.UniqueID Then
                    'Match found, exit
                    RingSetParametersControl.DrillRigCombobox.SelectedIndex = RingSetParametersControl.DrillRigCombobox.Drills.IndexOf(drill)
                    ' The selected index comes from the Drills list, so it points at the matched
                    ' drill.
                    initialized = True
                    Exit For
                End If
            Next
        End If

        ' Clearing the selection keeps an earlier drill from staying selected when _Drill is
        ' Nothing or has no match.
        If Not initialized Then
            'Clear the combobox selection
            RingSetParametersControl.DrillRigCombobox.ClearSelection()
        End If

        'Add initialization event
        AddHandler RingSetParametersControl.DrillRigCombobox.SelectedIndexChanged, AddressOf DrillRigCombobox_SelectionChanged

    End Sub

#End Region
End Class
