' Handles the main form's ribbon and menu commands for ring sets and scenarios. Each handler reads
' the shared myu.ActiveProject, its ActiveScenario and ActiveRingSet, and sometimes the form field
' mySelectedRingSet. It then either opens a child form or dialog, or changes the project's
' collections and follows with IsDirty and/or Save. Before deleting a ring or a ring set, it
' checks for blast links through RingEntityAccessors.RingAssociatedWithBlast. New and cloned
' scenarios get unique IDs by appending a growing counter to a base name.
Imports System.Security.Claims
Imports Aegis.CreateBlastForm2
Imports Aegis.DBAdmin
Imports Aegis.DBAdmin.Vessel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Layout
Imports IREDES
Imports Lansaren.Api
Imports Serilog
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.Interfaces
Imports UUBase.Common.Names
Imports UUBase.Common.UI
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "Ringset menu items"

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. If any ring is tied to a blast, a
    ''' second OK/Cancel prompt appears: OK deletes each blast holding rings of mySelectedRingSet
    ''' and then the ring set, while Cancel changes nothing. With no blast links, the ring set is
    ''' removed directly. Both removal paths mark the project dirty and save.
    ''' </summary>
    Private Sub DeleteActiveRingSet() Handles deleteRingSetButton.Click, DeleteActiveRingSetMenuItem.Click

        If myu.ActiveProject.ActiveScenario IsNot Nothing Then

            If myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
                Dim message As String = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the_ring
                Dim dr As DialogResult = MessageBox.Show(Me, String.Format(message, myu.ActiveProject.ActiveScenario.ActiveRingSet.ID), My.Resources.UI_Strings.str_Aegis_Delete_Active_Ring_Set, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                ' Any result other than No continues; with YesNo buttons that means Yes.
                If Not dr = Windows.Forms.DialogResult.No Then

                    ' 1. First are there any rings in the ringset that are associated with a blast?
                    For Each ring As RingEntity In myu.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities

                        ' The first linked ring found decides the outcome, and the handler returns
                        ' after that prompt, so later rings are not examined.
                        If RingEntityAccessors.RingAssociatedWithBlast(ring) Then

                            Dim msg As String = My.Resources.UI_Strings.str_Ring_set_is_associated_with_blast
                            Dim dr2 As DialogResult = MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Ring_Set_Locked, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                            If dr2 = Windows.Forms.DialogResult.OK Then

                                ' 2. First delete any blast associated with the ringset
                                For ii As Integer = myu.ActiveProject.ActiveScenario.Blasts.Count - 1 To 0 Step -1
                                    ' The outer loop runs backwards so that DeleteBlast can shrink
                                    ' Blasts without skipping entries. For example, with Count 3,
                                    ' ii takes 2, 1, 0, and deleting the blast at index 2 leaves
                                    ' indexes 0 and 1 unchanged.
                                    For Each blastRing In myu.ActiveProject.ActiveScenario.Blasts(ii).RingEntities
                                        ' One ring from mySelectedRingSet is enough to delete the
                                        ' whole blast.
                                        If blastRing.RingSet.Equals(mySelectedRingSet) Then
                                            ' Yes delete this blast 
                                            myu.ActiveProject.ActiveScenario.DeleteBlast(myu.ActiveProject.ActiveScenario.Blasts(ii))
                                            ' Leaves the deleted blast's ring enumeration at once;
                                            ' the outer loop moves on to the next lower index.
                                            Exit For
                                        End If
                                    Next
                                Next

                                ' 3. Now delete the ring set
                                myu.ActiveProject.ActiveScenario.RingSets.Remove(mySelectedRingSet)

                                myu.ActiveProject.IsDirty = True

                                Save()

                            End If

                            ' Both OK and Cancel return here; Cancel leaves the project as it was.
                            Return

                        End If

                    Next

                    ' Remove the ringset
                    myu.ActiveProject.ActiveScenario.RingSets.Remove(mySelectedRingSet)

                    myu.ActiveProject.IsDirty = True

                    Save()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens DeleteMultipleRings as a child form with the shared myu; the deletion itself happens
    ''' in that form.
    ''' </summary>
    Private Sub HandleDeleteMultipleRingsClick(sender As Object, e As EventArgs) Handles DeleteMultipleRingsMenuItem.Click

        Me.ShowChildForm(New DeleteMultipleRings(myu, False))

    End Sub

    ''' <summary>
    ''' Edits a copy of the project's ring naming convention, or a new one if none exists, so
    ''' cancelling the dialog leaves the project untouched. On OK with a changed convention, it
    ''' stores the result as the project default and on the active ring set, renames that ring set's
    ''' rings, and saves.
    ''' </summary>
    Private Sub HandleBatchRenameRingsClick(sender As Object, e As EventArgs) Handles BatchRenameRingsButton.Click

        Dim nc As SequentialNamingConvention

        If myu.ActiveProject.RingNamingConvention Is Nothing Then
            nc = New SequentialNamingConvention()
        Else
            ' The stored convention must be a SequentialNamingConvention; any other runtime type
            ' makes CType throw InvalidCastException.
            nc = CType(myu.ActiveProject.RingNamingConvention, SequentialNamingConvention).Clone
        End If

        Using bf As New BatchRenameForm(myu, nc, myu.ActiveProject.ActiveScenario.ActiveRingSet)

            bf.StartPosition = FormStartPosition.CenterParent

            If Not bf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' An unchanged convention ends here, with no rename and no save.
            If bf.NamingConvention.Equals(myu.ActiveProject.RingNamingConvention) Then
                ' Nothing to save if user did not make any changes.
                Exit Sub
            End If

            ' A fresh clone keeps the stored conventions independent of the dialog's instance,
            ' which is disposed when the Using block ends.
            Dim ncTarget As SequentialNamingConvention = bf.NamingConvention.Clone

            ' Update the project default ring name convention
            myu.ActiveProject.RingNamingConvention = New RingNamingConvention(ncTarget)

            ' Also, set project active scenario's ring set ring naming convention.
            myu.ActiveProject.ActiveScenario.ActiveRingSet.RingNamingConvention = New RingNamingConvention(ncTarget)

            ' And finally rename all rings in project active scenario's active ring set.
            myu.ActiveProject.ActiveScenario.ActiveRingSet.RenameRings()

            ' Save runs inside the Using block, after the renaming.
            Save()

        End Using

    End Sub

    ''' <summary>
    ''' Applies one enabled state to the twelve ring-set buttons and menu items; the third argument
    ''' is False for all of them.
    ''' </summary>
    Private Sub SetRingSetToolsButtonState(ByVal isEnabled As Boolean)

        SetToolbarButtonState(LockRingSet_Button, isEnabled, False)
        SetToolbarButtonState(addRingSetReportButton, isEnabled, False)
        SetToolbarButtonState(deleteRingSetButton, isEnabled, False)
        SetToolbarButtonState(BatchRenameRingsButton, isEnabled, False)
        SetToolbarButtonState(btn_active_drill, isEnabled, False)
        SetToolbarButtonState(exportRingSetToIREDESButton, isEnabled, False)
        SetToolbarButtonState(ringSetToolsButton, isEnabled, False)
        SetToolbarButtonState(moveRingsMenuItem, isEnabled, False)
        SetToolbarButtonState(changeHoleDiametersMenuItem, isEnabled, False)
        SetToolbarButtonState(appendRingsMenuItem, isEnabled, False)
        SetToolbarButtonState(DeleteMultipleRingsMenuItem, isEnabled, False)
        SetToolbarButtonState(drillParameters2Button, isEnabled, False)

    End Sub

    ''' <summary>
    ''' With no ring set, everything is disabled. Otherwise everything is enabled first, and then
    ''' the four hole-editing tools are disabled again. Reversing that order would re-enable tools
    ''' that must stay off.
    ''' </summary>
    Private Sub SetRingSetToolsButtonState(ByVal ActiveRingSet As RingSet)

        If ActiveRingSet Is Nothing Then
            SetRingSetToolsButtonState(False)

        Else

            SetRingSetToolsButtonState(True)

            ' AllRingsContainLockedHoles is consulted only when the ring set has at least one
            ' ring; an empty set takes the Else branch.
            If ActiveRingSet.RingEntities.Any Then
                ' If the ringset has rings with locked holes then we disable the tools that can change the holes.
                If ActiveRingSet.AllRingsContainLockedHoles Then

                    SetToolbarButtonState(Me.changeHoleDiametersMenuItem, False, False)
                    SetToolbarButtonState(Me.moveRingsMenuItem, False, False)
                    SetToolbarButtonState(Me.DeleteMultipleRingsMenuItem, False, False)
                    SetToolbarButtonState(Me.drillParameters2Button, False, False)

                End If
            Else
                ' Ringset has no rings.

                SetToolbarButtonState(Me.changeHoleDiametersMenuItem, False, False)
                SetToolbarButtonState(Me.moveRingsMenuItem, False, False)
                SetToolbarButtonState(Me.DeleteMultipleRingsMenuItem, False, False)
                SetToolbarButtonState(Me.drillParameters2Button, False, False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens MoveRings only when there is an active ring set; ActiveScenario itself is dereferenced
    ''' without a check.
    ''' </summary>
    Private Sub HandleMoveRingsClick(sender As Object, e As EventArgs) Handles moveRingsMenuItem.Click

        If myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then

            Me.ShowChildForm(New MoveRings(myu))

        End If

    End Sub

    ''' <summary>
    ''' ApplyToMultipleForm serves both hole diameter and explosive type; AspectToChange chooses
    ''' which one.
    ''' </summary>
    Private Sub HandleChangeHoleDiameterClick(ByVal sender As Object, ByVal e As EventArgs) Handles changeHoleDiametersMenuItem.Click

        If myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then

            Me.ShowChildForm(New ApplyToMultipleForm(myu, ApplyToMultipleForm.AspectToChange.HoleDiameter))

        End If

    End Sub

    Private Sub HandleChangeExplosiveTypeClick(sender As Object, e As EventArgs) Handles changeExplosiveTypeMenuItem.Click

        If myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then

            Me.ShowChildForm(New ApplyToMultipleForm(myu, ApplyToMultipleForm.AspectToChange.ExplosiveType))

        End If

    End Sub

    ''' <summary>
    ''' Opens CreateRingSet5 with the CAD viewport and the current active ring set so that rings can
    ''' be appended to it.
    ''' </summary>
    Private Sub HandleAppendRingSetClick(sender As Object, e As EventArgs) Handles appendRingsMenuItem.Click

        Me.ShowChildForm(New CreateRingSet5(myu, Me.CadViewport, myu.ActiveProject.ActiveScenario.ActiveRingSet))

    End Sub

    ''' <summary>
    ''' Handles two buttons. Shows the drill rig of mySelectedRingSet in a modal read-only view,
    ''' which the Using block disposes after it closes.
    ''' </summary>
    Private Sub HandleShowDrillRigConfigurationClick(sender As Object, e As EventArgs) Handles btn_active_drill.Click, btn_drill_properties.Click

        Dim selectedDrill As Aegis.DBAdmin.Drill.DrillRigReadOnlyView

        If mySelectedRingSet IsNot Nothing Then

            Dim d As UUBase.Common.Core.DrillRig
            d = mySelectedRingSet.Drill
            selectedDrill = New Aegis.DBAdmin.Drill.DrillRigReadOnlyView(myu, d)


            Using selectedDrill

                selectedDrill.ShowDialog(Me)

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Adds the selected ring set's drill rig to the repository's DrillRigs collection through the
    ''' generic database dialog helper.
    ''' </summary>
    Private Sub btnAddDrill_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_add_drill_to_database.Click

        If Me.mySelectedRingSet IsNot Nothing Then
            DatabaseDialogHelpers(Of UUBase.Common.Core.DrillRig).AddItemToDatabase(myu.ActiveRepository.DrillRigs, myu, Me, mySelectedRingSet.Drill)
        End If

    End Sub

    ''' <summary>
    ''' Opens ChangeDrillsAngularConvention in Rotation notation for the selected ring set's drill;
    ''' the dump handler below differs only in using Dump.
    ''' </summary>
    Private Sub btn_rotation_convention_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_rotation_convention.Click

        If mySelectedRingSet IsNot Nothing Then

            Using dac As New ChangeDrillsAngularConvention(Me.myu, mySelectedRingSet.Drill, ChangeDrillsAngularConvention.ConventionNotation.Rotation)
                dac.ShowDialog(Me)
            End Using

        End If

    End Sub

    Private Sub btn_dump_convention_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_dump_convention.Click

        If Me.mySelectedRingSet IsNot Nothing Then

            Using dac As New ChangeDrillsAngularConvention(Me.myu, mySelectedRingSet.Drill, ChangeDrillsAngularConvention.ConventionNotation.Dump)
                dac.ShowDialog(Me)
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Requires the whole chain (project, scenario, ring set and drill) and passes the ring set's
    ''' ID rather than the object.
    ''' </summary>
    Private Sub HandleChangeBitDiameterClick(sender As Object, e As EventArgs) Handles btn_bit_diameters.Click

        If myu.ActiveProject Is Nothing Then

        Else

            If (myu.ActiveProject.ActiveScenario IsNot Nothing AndAlso myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso myu.ActiveProject.ActiveScenario.ActiveRingSet.Drill IsNot Nothing) Then

                Me.ShowChildForm(New Aegis.DBAdmin.Drill.DrillDiametersForm3(Me.myu, myu.ActiveProject.ActiveScenario.ActiveRingSet.ID))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Hands the active ring set to IREDESActions for export as an IREDES file.
    ''' </summary>
    Private Sub HandleExportRingSetToIREDESClick(sender As Object, e As EventArgs) Handles exportRingSetToIREDESButton.Click

        If myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then

            Global.Actions.IREDESActions.ExportStopeToIREDESFile(myu.ActiveProject.ActiveScenario.ActiveRingSet, Me, myu)

        End If


    End Sub

    ''' <summary>
    ''' Opens CreateBlastForm2 as a child form.
    ''' </summary>
    Private Sub HandleCreateNewBlastFormLoad(sender As Object, e As EventArgs)

        Me.ShowChildForm(New CreateBlastForm2(Me.myu))

    End Sub

#End Region

#Region "Scenario menu items"

    ''' <summary>
    ''' Clones whatever scenario is currently active.
    ''' </summary>
    Private Sub CloneScenario(sender As Object, e As EventArgs) Handles cloneScenarioButton.Click

        CloneScenario(myu.ActiveProject.ActiveScenario)

    End Sub

    Private Sub ImportScenario(sender As Object, e As EventArgs) Handles ImportScenariosButton.Click

        Me.ShowChildForm(New ImportScenario(Me.myu))

    End Sub

    ''' <summary>
    ''' Records the project tree's expanded state and scroll offset before the scenario list
    ''' changes. The clone keeps the source ID as the base for its own ID, becomes the active
    ''' scenario, and is marked dirty, but it is not saved here.
    ''' </summary>
    Private Sub CloneScenario(ByVal sourceScenario As Scenario)

        ProjectTreeControl.SaveExpandedState()
        ProjectTreeControl.SaveScrollOffset(Nothing)

        'Create a clone and put it in the projects list
        Dim clone As Scenario = sourceScenario.Clone
        ' For a source with ID "Stope A", "Stope A" is already taken, so the clone becomes "Stope
        ' A 1", or "Stope A 2" if that is taken too.
        clone.ID = GetNextSerializedScenarioId(clone.ID)

        Me.myu.ActiveProject.Scenarios.Add(clone)
        Me.myu.ActiveProject.ActiveScenario = clone
        myu.ActiveProject.IsDirty = True

    End Sub

    Private Sub CreateButtonClicked(sender As Object, e As EventArgs) Handles addScenarioButton.Click

        Me.CreateScenario()

    End Sub

    ''' <summary>
    ''' Confirms with No as the default button, then removes the scenario and saves.
    ''' </summary>
    Private Sub DeleteScenarioButtonClicked(sender As Object, e As EventArgs) Handles deleteScenarioButton.Click

        If Me.myu.ActiveProject.ActiveScenario IsNot Nothing Then

            Dim message As String = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the5
            Dim dr As DialogResult = MessageBox.Show(Me, String.Format(message, Me.myu.ActiveProject.ActiveScenario.ID), My.Resources.UI_Strings.str_Aegis_Delete_Active_Scenario, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

            If Not dr = Windows.Forms.DialogResult.No Then

                Me.myu.ActiveProject.Scenarios.Remove(ActiveScenario)

                Me.Save()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Tries Scenario.DEFAULT_PREFIX on its own, then the prefix followed by " 1", " 2", and so on,
    ''' returning the first ID no scenario uses. With prefix P and existing "P" and "P 1", it
    ''' returns "P 2".
    ''' </summary>
    Private Function GetNextScenarioId() As String

        Dim idBase As String = Scenario.DEFAULT_PREFIX
        Dim id As String = idBase

        'Loop until a unique id is found
        Dim numId As Integer = 0
        ' Each pass scans all scenarios, so the cost grows with the number of taken IDs.
        Do While Me.myu.ActiveProject.Scenarios.Where(Function(x) x.ID = id).Count > 0
            numId += 1
            id = String.Format("{0} {1}", Scenario.DEFAULT_PREFIX, numId.ToString)
        Loop

        Return id

    End Function

    ''' <summary>
    ''' Builds a scenario with the first free default ID and makes it the active scenario.
    ''' </summary>
    Private Sub CreateScenario()


        Dim NewScenario As Scenario

        NewScenario = New Scenario(GetNextScenarioId())


        Me.myu.ActiveProject.Scenarios.Add(NewScenario)
        Me.myu.ActiveProject.ActiveScenario = NewScenario

    End Sub

    ''' <summary>
    ''' A Nothing or empty old ID falls back to the default-prefix scheme. Otherwise the counter is
    ''' appended to the full old ID, so cloning "Stope A 1" yields "Stope A 1 1".
    ''' </summary>
    Private Function GetNextSerializedScenarioId(ByVal idOfOldScenario As String) As String

        If String.IsNullOrEmpty(idOfOldScenario) Then
            Return GetNextScenarioId()
        End If

        Dim idBase As String = idOfOldScenario
        Dim id As String = idBase

        'Loop until a Unique id is found
        Dim numId As Integer = 0
        Do While Me.myu.ActiveProject.Scenarios.Where(Function(x) x.ID = id).Count > 0

            numId += 1
            id = String.Format("{0} {1}", idBase, numId)
        Loop

        Return id

    End Function

    Private Sub HandleRingComboBoxSelectedIndexChanged(sender As Object, e As EventArgs) Handles ringComboBox.SelectedIndexChanged

        ' Reference comparison: the selection is taken only while the active ring set is mySelectedRingSet.
        If myu.ActiveProject.ActiveScenario.ActiveRingSet Is mySelectedRingSet Then

            If ringComboBox.SelectedItem IsNot Nothing Then
                ' The combo item's Tag holds the RingEntity; DirectCast throws if the item is not
                ' a ComboItem or the Tag is not a RingEntity.
                SelectedRing = DirectCast(DirectCast(ringComboBox.SelectedItem, DevComponents.Editors.ComboItem).Tag, RingEntity)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Checks every link from myu down to SelectedRing before use. A ring tied to a blast is
    ''' refused with a message. Any other ring is removed after a Yes, and then the project is
    ''' saved.
    ''' </summary>
    Private Sub DeleteRing(sender As Object, e As EventArgs) Handles deleteRingButton.Click

        If Me.myu IsNot Nothing AndAlso Me.myu.ActiveProject IsNot Nothing AndAlso Me.myu.ActiveProject.ActiveScenario IsNot Nothing AndAlso Me.myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing IsNot Nothing Then

            If RingEntityAccessors.RingAssociatedWithBlast(Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing) Then
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Ring_is_locked_due_to_being_associated1, My.Resources.UI_Strings.str_Ring_Locked, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                Dim message As String = String.Format(My.Resources.UI_Strings.str_Do_you_wish_to_delete, Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.Id)

                ' BinaryReports is checked for Nothing before Count. When reports exist, a warning
                ' about them is appended to the confirmation text.
                If Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.BinaryReports IsNot Nothing AndAlso Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.BinaryReports.Count > 0 Then
                    message += My.Resources.UI_Strings.str_The_ringset_reports_may_contain
                End If

                Dim dr As DialogResult = MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Delete_Ring, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If Not dr = Windows.Forms.DialogResult.No Then
                    ' The ring is removed from the active ring set's RingEntities; no IsDirty is
                    ' set here before Save.
                    Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities.Remove(Me.myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing)
                    Save()
                End If
            End If

        End If

    End Sub



#End Region

End Class
