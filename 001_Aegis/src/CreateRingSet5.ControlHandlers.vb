' Event handlers and helpers for a ring-set creation window. The view buttons open modal,
' read-only property dialogs for the selected explosive, primer, detonator or drill rig. The
' selection handlers for stope limit, reference, offset and target lines and drill rig store the
' choice in fields, refresh the dependent controls and call regenerateRingSet. A scenario choice
' moves the staged or current ring set out of the scenario it leaves and into the one now active,
' holding the lock on _global and then _ringSetCollectionServiceLock. OK stores the parameter
' clones and lines on the projects, detaches the property-change handlers and commits the
' generated set through ApplyRingSetChanges before closing.
Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Set from _ringSet by UpdateFromScenarioCombobox on each scenario change. It is the set moved
    ''' between scenarios when no staged set exists, and OK clears it after moving it into
    ''' _prevRingSet.
    ''' </summary>
    Private _currentRingSet As RingSet
    Private _prevRingSet As RingSet
    ''' <summary>
    ''' When this is set, _ringsToAdjust is set and the set has binary reports, OK asks for
    ''' confirmation first. OK also gives it the typed name.
    ''' </summary>
    Private _potentialRingSet As RingSet
    ''' <summary>
    ''' The scenario made when the New Scenario entry is chosen. It is removed from the project
    ''' again once another entry is chosen, and OK clears it.
    ''' </summary>
    Private _activeScenario As Scenario
    Private _currentSelectedScenario As Scenario
    ''' <summary>
    ''' The scenario the moved ring set is taken out of on the next change. It starts as _scenario
    ''' and is afterwards replaced by each scenario the user picks.
    ''' </summary>
    Private _prevScenario As Scenario
    Private _ringsToAdjust As List(Of RingEntity)
    Private _parameterChanged As Boolean
    ''' <summary>
    ''' Always taken inside SyncLock Me._global in the scenario handler, so both locks are acquired
    ''' in the order _global, then this one.
    ''' </summary>
    Private _ringSetCollectionServiceLock As Object
    ''' <summary>
    ''' When set, this is preferred over _currentRingSet: it is the set removed from the previous
    ''' scenario and added to the active one.
    ''' </summary>
    Private _newStagedRingSet As RingSet


    ''' <summary>
    ''' With no explosive selected nothing opens. Otherwise the dialog runs modally, centred on this
    ''' window, and Using disposes it after it closes.
    ''' </summary>
    Private Sub ShowExplosivePropertiesViewButton_Click(ByVal sender As Object,
                                                        ByVal e As System.EventArgs)

        If Me.ChargesParametersControl.explosivesCombobox.SelectedExplosive IsNot Nothing Then
            Using f As New DBAdmin.Explosive.ExplosiveReadonlyView(Me._global,
                                                                   Me.ChargesParametersControl.explosivesCombobox.SelectedExplosive)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)

            End Using
        End If

    End Sub

    ''' <summary>
    ''' Opens the selected primer in a modal dialog disposed on close, and does nothing when no
    ''' primer is selected.
    ''' </summary>
    Private Sub ShowPrimerPropertiesViewButton_Click(ByVal sender As Object,
                                                     ByVal e As System.EventArgs)

        If Me.PrimersAndDetonatorsControl.primerCombobox.SelectedPrimer IsNot Nothing Then
            Using f As New DBAdmin.Primer.PrimerForm3(Me._global,
                                       Me.PrimersAndDetonatorsControl.primerCombobox.SelectedPrimer,
                                       True,
                                       True)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)

            End Using
        End If

    End Sub

    ''' <summary>
    ''' Opens the selected detonator the same way, and does nothing when none is selected.
    ''' </summary>
    Private Sub ShowDetonatorPropertiesViewButton_Click(ByVal sender As Object,
                                                        ByVal e As System.EventArgs)

        If Me.PrimersAndDetonatorsControl.detonatorsCombobox.SelectedDetonator IsNot Nothing Then
            Using f As New DBAdmin.Detonator.DetonatorForm3(Me._global,
                                                            Me.PrimersAndDetonatorsControl.detonatorsCombobox.SelectedDetonator,
                                                            True)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)

            End Using
        End If

    End Sub

    Private Sub DrillRigInfoButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' SelectedIndex -1 means no entry is chosen, so no dialog opens.
        If Me.RingSetParametersControl.DrillRigCombobox.SelectedIndex >= 0 Then

            Dim drillRigListItemObjectDataItem As CalteNor.DrillRigListItemObject = CType(Me.RingSetParametersControl.DrillRigCombobox.SelectedItem, CalteNor.DrillRigListItemObject)

            ' An entry whose ID is Nothing opens no dialog and leaves _Drill unchanged.
            If drillRigListItemObjectDataItem.ID Is Nothing Then
                Exit Sub
            End If

            ' The rig is kept in _Drill before the dialog opens, so OK later stores this rig on
            ' the default project even if the dialog is only viewed.
            Me._Drill = drillRigListItemObjectDataItem.DrillRig

            Using f As New DBAdmin.Drill.DrillRigReadOnlyView(Me._global,
                                                              Me._Drill)
                f.EnableConventionForProperties = False
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Commits the dialog. It may ask for confirmation, stores the parameters, lines and drill
    ''' direction on the projects, detaches handlers, hands the generated ring set to
    ''' ApplyRingSetChanges, and closes with DialogResult.OK.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As Object,
                               ByVal e As System.EventArgs)

        Dim direction As Aegis.Views.Controls.RingSetParametersControl.DrillDirection
        Dim targetLineFlag As Boolean

        ' AndAlso short-circuits, so the question appears only when all three earlier conditions
        ' hold. Its default button is No, and answering No leaves OK without writing anything to
        ' the projects.
        If Me._potentialRingSet IsNot Nothing AndAlso
            Me._ringsToAdjust IsNot Nothing AndAlso
            Me._potentialRingSet.BinaryReports.Count > 0 AndAlso
            MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_add_rings_to_the,
                            My.Resources.UI_Strings.str_Add_Ring,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Exclamation,
                            MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The stope outline and the three lines go to ActiveProject. The parameter sets and rig go
        ' to DefaultProject as Clone() results.
        Me._global.ActiveProject.DefaultStopeOutline = Me._stopeOutline

        Me._global.DefaultProject.StopeLayoutParameters = Me.AddRingParametersControl.StopeLayoutParameters.Clone()
        Me._global.DefaultProject.DrillingParameters = Me.HolesParametersControl.DrillingParameters.Clone()
        Me._global.DefaultProject.LoadingParameters = Me.ChargesParametersControl.LoadingParameters.Clone()
        Me._global.DefaultProject.PrimingParameters = Me.PrimersAndDetonatorsControl.PrimingParameters.Clone()

        ' Without a chosen rig, DefaultProject.Drill keeps whatever it held before.
        If Me._Drill IsNot Nothing Then
            Me._global.DefaultProject.Drill = Me._Drill.Clone()
        End If

        ' TypeOf ... Is AegisPath is False for Nothing, so a line cleared in the window never
        ' overwrites the project's stored line.
        If TypeOf (Me._referenceLine) Is AegisPath Then
            Me._global.ActiveProject.ReferenceLine = Me._referenceLine
        End If
        If TypeOf (Me._targetLine) Is AegisPath Then
            Me._global.ActiveProject.TargetLine = Me._targetLine
        End If
        If TypeOf (Me._offsetLine) Is AegisPath Then
            Me._global.ActiveProject.OffsetLine = Me._offsetLine
        End If

        ' Up, Down and TargetLine map straight to project types, and unknown values fall back to
        ' Down. The two custom cases only set targetLineFlag here: CustomStartEndAngle gives True,
        ' CustomAngle gives False.
        direction = CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Aegis.Views.Controls.RingSetParametersControl.DrillDirection)

        Select Case direction
            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.UpHoles
                Me._global.ActiveProject.DrillDirection = Project.DrillDirectionType.Up

            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.DownHoles
                Me._global.ActiveProject.DrillDirection = Project.DrillDirectionType.Down

            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.TargetLine
                Me._global.ActiveProject.DrillDirection = Project.DrillDirectionType.Target

            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle
                targetLineFlag = False

            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle
                targetLineFlag = True

            Case Else
                Me._global.ActiveProject.DrillDirection = Project.DrillDirectionType.Down
        End Select

        ' Both custom choices become DrillDirectionType.Custom. For example, CustomStartEndAngle
        ' with start π/2 and end π stores StartAngle π/2, UseEndAngle True and EndAngle π, but
        ' only when the project already has a CustomDrillDirectionAngle value.
        If direction = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle OrElse
            direction = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle Then

            Me._global.ActiveProject.DrillDirection = Project.DrillDirectionType.Custom

            If Me._global.ActiveProject.CustomDrillDirectionAngle IsNot Nothing Then

                Me._global.ActiveProject.CustomDrillDirectionAngle =
                New UUBase.Common.Core.CustomDrillDirectionAngleValues With
                {
                   .StartAngle = Me._DrillDirection_StartAngle,
                   .UseEndAngle = targetLineFlag,
                   .EndAngle = Me._DrillDirection_EndAngle
                }
            End If
        End If

        ' Handlers are detached before the rename below, so setting ID does not reach
        ' _ringSet_PropertyChanged.
        If _currentRingSet IsNot Nothing Then
            RemoveHandler _currentRingSet.PropertyChanged, AddressOf _ringSet_PropertyChanged

        End If
        If _potentialRingSet IsNot Nothing Then
            RemoveHandler _potentialRingSet.PropertyChanged, AddressOf _ringSet_PropertyChanged
        End If

        ' Only the potential set is renamed here. The generated set is renamed in
        ' ApplyRingSetChanges.
        If _potentialRingSet IsNot Nothing Then
            Me._potentialRingSet.ID = Me.RingSetParametersControl.ringSetNameTextbox.Text
        End If

        ' The current set is released from this window before commit, and the active project's
        ' scenario becomes the target passed to ApplyRingSetChanges.
        Me._prevRingSet = Me._currentRingSet
        Me._currentRingSet = Nothing

        Me._activeScenario = Nothing
        Me._potentialRingSet = Nothing
        ' This must be set before ApplyRingSetChanges, which exits without committing when
        ' _currentSelectedScenario is Nothing.
        Me._currentSelectedScenario = Me._global.ActiveProject.ActiveScenario
        Me.ApplyRingSetChanges()

        ' DialogResult is set before Close so the caller sees OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without any of the project writes that OK performs.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object,
                                   ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Reacts to the scenario list. It chooses the scenario to activate, takes the moved ring set
    ''' out of the previous scenario, then adds that set to the active scenario and makes it the
    ''' active ring set.
    ''' </summary>
    Private Sub ringSetCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim currentScenario As Scenario

        ' Scenario and ring-set collections are changed only while both locks are held, _global
        ' first.
        SyncLock Me._global

            SyncLock Me._ringSetCollectionServiceLock

                ' This must run first: it sets _currentRingSet and seeds _prevScenario, which the
                ' branches below read.
                Me.UpdateFromScenarioCombobox()

                ' The New Scenario entry is recognised by its label text. The Items.Count check
                ' keeps an empty list out of this branch.
                If Me.RingSetParametersControl.scenarioCombobox.Items.Count > 0 AndAlso
                    CType(Me.RingSetParametersControl.scenarioCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Text = My.Resources.UI_Strings.str_New_Scenario Then

                    Me.RingSetParametersControl.newScenarioNamePanel.Visible = True

                    ' Each visit to New Scenario creates and activates a fresh scenario named from
                    ' the textbox at that moment. ApplyRingSetChanges later renames it with the
                    ' final text.
                    Me._activeScenario = New Scenario(Me.RingSetParametersControl.newScenarioNameTextbox.Text)
                    Me._global.ActiveProject.Scenarios.Add(Me._activeScenario)
                    Me._global.ActiveProject.ActiveScenario = Me._activeScenario

                    ' Only one set is taken out of the previous scenario: the staged set if it is
                    ' there, otherwise the current set.
                    If Me._newStagedRingSet IsNot Nothing AndAlso Me._prevScenario.RingSets.Contains(Me._newStagedRingSet) Then
                        Me._prevScenario.RingSets.Remove(Me._newStagedRingSet)
                    ElseIf Me._currentRingSet IsNot Nothing AndAlso Me._prevScenario.RingSets.Contains(Me._currentRingSet) Then
                        Me._prevScenario.RingSets.Remove(Me._currentRingSet)
                    End If

                Else
                    Me.RingSetParametersControl.newScenarioNamePanel.Visible = False

                    ' Every entry other than New Scenario carries its Scenario in Tag.
                    currentScenario = CType(CType(Me.RingSetParametersControl.scenarioCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Tag, Scenario)

                    ' The previous scenario is left only when a different scenario is picked.
                    ' Reselecting the same one skips the removal.
                    If Me._prevScenario IsNot currentScenario Then

                        If Me._newStagedRingSet IsNot Nothing AndAlso Me._prevScenario.RingSets.Contains(Me._newStagedRingSet) Then
                            Me._prevScenario.RingSets.Remove(Me._newStagedRingSet)
                        ElseIf Me._currentRingSet IsNot Nothing AndAlso Me._prevScenario.RingSets.Contains(Me._currentRingSet) Then
                            Me._prevScenario.RingSets.Remove(Me._currentRingSet)
                        End If

                        Me._prevScenario = currentScenario
                        Me._global.ActiveProject.ActiveScenario = Me._prevScenario

                        ' When the first list entry is picked, the current set is put back into it
                        ' here.
                        If Me.RingSetParametersControl.scenarioCombobox.SelectedIndex = 0 AndAlso Me._currentRingSet IsNot Nothing Then
                            Me._prevScenario.RingSets.Add(Me._currentRingSet)
                        End If
                    End If

                    ' A scenario created by an earlier New Scenario choice is dropped from the
                    ' project once the user moves to an existing one.
                    If Me._activeScenario IsNot Nothing AndAlso Me._global.ActiveProject.Scenarios.Contains(Me._activeScenario) Then
                        Me._global.ActiveProject.Scenarios.Remove(Me._activeScenario)
                        Me._activeScenario = Nothing
                    End If

                    ' Set even when the scenario did not change, so the project's active scenario
                    ' always matches the list.
                    Me._global.ActiveProject.ActiveScenario = Me._prevScenario
                End If

                ' Whichever branch ran, the staged set (or else the current set) is made visible,
                ' added to the now active scenario, and becomes its active ring set.
                If Me._newStagedRingSet IsNot Nothing Then
                    Me._newStagedRingSet.Visible = True
                    Me._global.ActiveProject.ActiveScenario.RingSets.Add(Me._newStagedRingSet)
                    Me._global.ActiveProject.ActiveScenario.ActiveRingSet = Me._newStagedRingSet

                ElseIf Me._currentRingSet IsNot Nothing Then
                    Me._currentRingSet.Visible = True
                    Me._global.ActiveProject.ActiveScenario.RingSets.Add(Me._currentRingSet)
                    Me._global.ActiveProject.ActiveScenario.ActiveRingSet = Me._currentRingSet

                End If

            End SyncLock
        End SyncLock

    End Sub

    Private Sub stopeLimitCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The chosen entry's Tag holds the stope mesh; the ring set is regenerated against it.
        Me._stopeOutline = CType(CType(Me.RingSetParametersControl.stopeLimitCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Tag, AegisMesh)
        Me.regenerateRingSet()

    End Sub

    Private Sub referenceLineCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' An entry whose Tag holds no path changes nothing below.
        Dim selectedPath As AegisPath = CType(CType(Me.RingSetParametersControl.referenceLineCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Tag, AegisPath)

        If selectedPath IsNot Nothing Then
            Me._referenceLine = selectedPath

            ' The reference and target lines may not be the same path. Picking the current target
            ' as reference clears the target.
            If Me._referenceLine Is Me._targetLine Then
                Me._targetLine = Nothing
            End If

            ' EnableDrillDirectionText reads _referenceLine, so it runs after the assignment
            ' above. The section parameters are updated before regeneration uses them.
            Me.WriteDrillDirectionAngleValues()
            Me.UpdateDrillDirectionParameters()
            Me.EnableDrillDirectionText()
            Me._parameterChanged = True

            Me.updateSectionParameters()
            Me.regenerateRingSet()
        End If

    End Sub

    Private Sub offsetLineCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The offset-type option is included or excluded first, based on the entry's text, before
        ' the line itself is read.
        Me.UpdateOffsetLineOffsetType()

        Me._offsetLine = CType(CType(Me.RingSetParametersControl.offsetLineCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Tag, AegisPath)
        ' An entry with no path in Tag leaves _offsetLine Nothing, so HolesParametersControl is
        ' told no offset line is specified.
        Me.HolesParametersControl.OffsetLineSpecified = Me._offsetLine IsNot Nothing

        Me.UpdateGroupBoxes()
        Me.WriteDrillDirectionAngleValues()

        Me._parameterChanged = True
        Me.regenerateRingSet()

    End Sub

    ''' <summary>
    ''' The offset-line offset type is offered only when an entry is selected and its text is not
    ''' the None label. No selection counts as None.
    ''' </summary>
    Private Sub UpdateOffsetLineOffsetType()

        If Me.RingSetParametersControl.offsetLineCombobox.SelectedItem IsNot Nothing AndAlso
            CType(Me.RingSetParametersControl.offsetLineCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Text <> My.Resources.UI_Strings.str_None Then
            Me.HolesParametersControl.IncludeOffsetLineOffsetType()
        Else
            Me.HolesParametersControl.ExcludeOffsetLineOffsetType()
        End If

    End Sub

    Private Sub targetLineCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim selectedPath As AegisPath = CType(CType(Me.RingSetParametersControl.targetLineCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem).Tag, AegisPath)

        ' This compares against the previous _targetLine, so it must run before the assignment
        ' below. Regeneration happens only for a new, non-null path.
        If Me._targetLine IsNot selectedPath AndAlso selectedPath IsNot Nothing Then
            Me._parameterChanged = True
            Me.regenerateRingSet()
        End If

        Me._targetLine = selectedPath

        ' Choosing a path switches the direction to TargetLine, and choosing none reverts to
        ' DownHoles. The panels and angles then follow: DownHoles, for example, sets both angles
        ' to π.
        If Me._targetLine IsNot Nothing Then
            Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.TargetLine
        Else
            Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.DownHoles
        End If

        Me.UpdateGroupBoxes()
        Me.UpdateDrillDirectionParameters()

    End Sub

    Private Sub DrillRigCombobox_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' With nothing selected, the rig and controls stay as they were.
        If Me.RingSetParametersControl.DrillRigCombobox.SelectedItem IsNot Nothing Then

            Dim drillRigListItemObjectDataItem As CalteNor.DrillRigListItemObject = CType(Me.RingSetParametersControl.DrillRigCombobox.SelectedItem, CalteNor.DrillRigListItemObject)

            ' The rig goes both to the holes control and to _Drill. An entry without a rig still
            ' sets both to Nothing, and the angle boxes are then disabled below.
            Me.HolesParametersControl.Drill = drillRigListItemObjectDataItem.DrillRig
            Me._Drill = drillRigListItemObjectDataItem.DrillRig

            If Me._Drill IsNot Nothing Then
                ' All three angle boxes read and show angles in the rig's rotation convention.
                Me.RingSetParametersControl.DrillDirectionStartAngleTextBox.AngularConvention = CType(Me._Drill.RotationAngularConvention, UUBase.Common.Math.IAngleConverter)
                Me.RingSetParametersControl.DrillDirectionEndAngleTextBox.AngularConvention = CType(Me._Drill.RotationAngularConvention, UUBase.Common.Math.IAngleConverter)
                Me.RingSetParametersControl.DrillDirectionAngleTextbox.AngularConvention = CType(Me._Drill.RotationAngularConvention, UUBase.Common.Math.IAngleConverter)
                Me.UpdateParameterControlsEnabled()
                Me.RingSetParametersControl.openDrillRigDatabaseButton.Visible = True
            End If

            Me.EnableDrillDirectionText()
            Me.updateSectionParameters()
            Me.regenerateRingSet()

        End If

    End Sub

    ''' <summary>
    ''' With ExistingRings placement, the holes, charges and primer panels also need at least one
    ''' ring in copyRingPlaneTree. For example, a rig with 0 generated rings enables only the
    ''' add-ring panel. Otherwise each panel is enabled exactly when a rig is chosen.
    ''' </summary>
    Private Sub UpdateParameterControlsEnabled()

        If CType(Me.AddRingParametersControl.placementTypeCombobox.SelectedEnumValue, Aegis.Views.Controls.AddRingParametersControl.PlacementType) = Aegis.Views.Controls.AddRingParametersControl.PlacementType.ExistingRings Then
            Me.AddRingParametersControl.Enabled = Me._Drill IsNot Nothing
            Me.HolesParametersControl.Enabled = Me._Drill IsNot Nothing AndAlso Me.AddRingParametersControl.copyRingPlaneTree.GeneratedRings.Count > 0
            Me.ChargesParametersControl.Enabled = Me._Drill IsNot Nothing AndAlso Me.AddRingParametersControl.copyRingPlaneTree.GeneratedRings.Count > 0
            Me.PrimersAndDetonatorsControl.Enabled = Me._Drill IsNot Nothing AndAlso Me.AddRingParametersControl.copyRingPlaneTree.GeneratedRings.Count > 0
            Exit Sub
        End If

        Me.AddRingParametersControl.Enabled = Me._Drill IsNot Nothing
        Me.HolesParametersControl.Enabled = Me._Drill IsNot Nothing
        Me.ChargesParametersControl.Enabled = Me._Drill IsNot Nothing
        Me.PrimersAndDetonatorsControl.Enabled = Me._Drill IsNot Nothing

    End Sub

    Private Sub ReadCurrentRotationAngleConventionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentRotationConventionButton.Click

        ' Nothing opens without a rig or without its rotation convention. The dialog receives the
        ' convention's Clone() result.
        If Me._Drill IsNot Nothing Then
            If Me._Drill.RotationAngularConvention IsNot Nothing Then
                Me.OpenAngleConventionOptions(Me._Drill.RotationAngularConvention.Clone(),
                                               DBAdmin.Helper.AngularConvention.ConventionNotation.Rotation)
            End If
        End If

    End Sub

    Private Sub ReadCurrentDumpAngleConventionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentDumpConventionButton.Click

        ' Nothing opens without a rig or without its dump convention. The dialog receives the
        ' convention's Clone() result.
        If Me._Drill IsNot Nothing Then
            If Me._Drill.DumpAngularConvention IsNot Nothing Then
                Me.OpenAngleConventionOptions(Me._Drill.DumpAngularConvention.Clone(),
                                              DBAdmin.Helper.AngularConvention.ConventionNotation.Dump)
            End If
        End If

    End Sub

    ''' <summary>The rig's rotation or dump angle convention shown in the convention window.</summary>
    Private Sub OpenAngleConventionOptions(ByVal convention As UUBase.Common.Classes.AngularConverter,
                                           ByVal notation As DBAdmin.Helper.AngularConvention.ConventionNotation)
        ' Shown modally, centred on this window, and disposed once closed.
        Using frm As New DBAdmin.Helper.AngularConvention(_global, convention, notation)
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The drill direction angles are shown in the start, end and single angle boxes.</summary>
    Private Sub WriteDrillDirectionAngleValues()
        Me.RingSetParametersControl.DrillDirectionStartAngleTextBox.Value = Me._DrillDirection_StartAngle
        Me.RingSetParametersControl.DrillDirectionEndAngleTextBox.Value = Me._DrillDirection_EndAngle
        ' The single-angle box shows the start angle, because OK stores a single custom angle as
        ' StartAngle.
        Me.RingSetParametersControl.DrillDirectionAngleTextbox.Value = Me._DrillDirection_StartAngle
    End Sub

    ''' <summary>
    ''' The angles follow the drill direction chosen: down holes point at π, up holes at 0. A custom
    ''' direction keeps the angles typed, a target line needs none.
    ''' </summary>
    Private Sub UpdateDrillDirectionParameters()
        Select Case CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Aegis.Views.Controls.RingSetParametersControl.DrillDirection)
            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.DownHoles
                ' Angles are held in radians, so π is a half turn, and both start and end take the
                ' same value.
                Me._DrillDirection_StartAngle = System.Math.PI
                Me._DrillDirection_EndAngle = System.Math.PI
            Case Aegis.Views.Controls.RingSetParametersControl.DrillDirection.UpHoles
                Me._DrillDirection_StartAngle = 0
                Me._DrillDirection_EndAngle = 0
        End Select
    End Sub

    ''' <summary>
    ''' The angle boxes read angles in the rig's rotation convention, measured at the reference
    ''' line's ends, so they take input only once a rig and a reference line are chosen.
    ''' </summary>
    Private Sub EnableDrillDirectionText()
        Dim enabled As Boolean = Me._Drill IsNot Nothing AndAlso Me._referenceLine IsNot Nothing
        Me.RingSetParametersControl.DrillDirectionStartAngleTextBox.Enabled = enabled
        Me.RingSetParametersControl.DrillDirectionEndAngleTextBox.Enabled = enabled
        Me.RingSetParametersControl.DrillDirectionAngleTextbox.Enabled = enabled
    End Sub

    ''' <summary>Only the panel the chosen drill direction needs is shown: target line, one angle, or start and end angles.</summary>
    Private Sub UpdateGroupBoxes()
        ' For Up or Down holes all three panels are hidden.
        Dim direction = CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Aegis.Views.Controls.RingSetParametersControl.DrillDirection)
        Me.RingSetParametersControl.targetLinePanel.Visible = direction = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.TargetLine
        Me.RingSetParametersControl.anglePanel.Visible = direction = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle
        Me.RingSetParametersControl.startEndAnglePanel.Visible = direction = Aegis.Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle
    End Sub

    ''' <summary>
    ''' OK keeps the generated ring set: a new set takes the name typed, and it stays in the chosen
    ''' scenario (_currentSelectedScenario) as its active ring set. The window then lets go of it, so
    ''' closing neither takes it out again nor restores the appended set's old rings. A new scenario
    ''' takes the name typed for it.
    ''' </summary>
    Private Sub ApplyRingSetChanges()
        Dim generated As RingSet = Me._ringSet
        ' Without a generated set or a target scenario, nothing is committed and _ringSet is kept.
        If generated Is Nothing OrElse Me._currentSelectedScenario Is Nothing Then Exit Sub

        ' The handler is detached before the rename, so the ID change below does not reach
        ' _ringSet_PropertyChanged.
        RemoveHandler generated.PropertyChanged, AddressOf _ringSet_PropertyChanged
        ' Names from the textboxes are applied only when the window is not saving into an existing
        ' ring set.
        If Me._SaveToRingSet Is Nothing Then
            generated.ID = Me.RingSetParametersControl.ringSetNameTextbox.Text

            Dim selectedItem = TryCast(Me.RingSetParametersControl.scenarioCombobox.SelectedItem, DevComponents.DotNetBar.LabelItem)
            ' The New Scenario entry is recognised by an empty Tag together with its label text.
            If selectedItem IsNot Nothing AndAlso selectedItem.Tag Is Nothing AndAlso selectedItem.Text = My.Resources.UI_Strings.str_New_Scenario Then
                Me._currentSelectedScenario.ID = Me.RingSetParametersControl.newScenarioNameTextbox.Text
            End If
        End If

        SyncLock Me._global
            ' The scenario handler may already have added the set, and the Contains check keeps it
            ' from being listed twice.
            If Not Me._currentSelectedScenario.RingSets.Contains(generated) Then
                Me._currentSelectedScenario.RingSets.Add(generated)
            End If
            Me._currentSelectedScenario.ActiveRingSet = generated
        End SyncLock

        ' Clearing these ends the window's hold on the committed set.
        Me._ringSet = Nothing
        Me.genRings = Nothing
    End Sub

    ''' <summary>
    ''' Before a scenario choice is applied: the ring set it moves is the one the window generated,
    ''' and the scenario it leaves is, the first time, the one active when the list was filled.
    ''' </summary>
    Private Sub UpdateFromScenarioCombobox()
        ' _prevScenario is seeded from _scenario only once. After that, the scenario handler keeps
        ' it up to date.
        Me._currentRingSet = Me._ringSet
        If Me._prevScenario Is Nothing Then
            Me._prevScenario = Me._scenario
        End If
    End Sub

End Class
