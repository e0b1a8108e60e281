' Lets the user tick rings in a tree, edit priming rules in a grid, and apply those rules to the
' ticked rings through undoable commands. Apply and OK both run ValidateRePrimeOperation, which
' warns that blasts on the ticked rings are affected and, on Yes, gathers locked blasts and their
' comparisons for deletion. ApplyPrimingRules then runs delete-comparison, delete-blast and
' rule-update commands in that order, undoing this run's commands on any failure. Commands from
' successful runs pile up in _executedCommands and are undone when the dialog closes without OK.
' Grid state is loaded from the global string map when shown and saved back only on a successful
' OK close.
Imports System.Text
Imports Aegis.Extensions
Imports UUBase.Commands
Imports UUBase.Common.Core

Public Class BulkOperationsApplyPrimingRulesForm
    ''' <summary>
    ''' Nothing when there is no active project, scenario or ring set; validation then returns OK
    ''' without any warning and the tree is never filled.
    ''' </summary>
    Private _rings As RingSet
    ''' <summary>
    ''' Set only by the OK button; FormClosing reads it to choose between applying and saving, or
    ''' undoing everything.
    ''' </summary>
    Private _okClicked As Boolean = False
    ''' <summary>
    ''' Holds every command from successful Apply runs, oldest at the bottom, so popping undoes the
    ''' newest first.
    ''' </summary>
    Private _executedCommands As Stack(Of IUndoableCommand)

    ''' <summary>
    ''' The priming rules of the active scenario's active ring set, with the database's primers and
    ''' detonators to choose from in the rules.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, primers As List(Of Primer), detonators As List(Of Detonator))
        MyBase.New(globalSettings)
        InitializeComponent()
        _rings = globalSettings?.ActiveProject?.ActiveScenario?.ActiveRingSet
        _executedCommands = New Stack(Of IUndoableCommand)
        PrimingRuleGrid1.Controller.IsProjectMetric = globalSettings?.ActiveProject IsNot Nothing AndAlso globalSettings.ActiveProject.Metric
        PrimingRuleGrid1.Controller.Primers = primers
        PrimingRuleGrid1.Controller.Detonators = detonators
        If _rings IsNot Nothing Then SelectableRingsStopesTree2.UpdateTree(_rings, False)
    End Sub

    Private Sub LoadFromStringMap()
        PrimingRuleGrid1.LoadFromStringMap(_global.StringMap)
    End Sub

    Private Sub SaveToStringMap()
        PrimingRuleGrid1.SaveToStringMap(_global.StringMap)
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        _okClicked = True
        Close()
    End Sub

    Private Sub apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_apply.Click
        Dim removedBlasts As New List(Of Blast)()
        Dim removedRules As New List(Of Comparison)()

        ' Returns No or Cancel when the user declines the warning; the removal lists are filled
        ' only on Yes.
        If Not ValidateRePrimeOperation(removedBlasts, removedRules) = DialogResult.OK Then
            Return
        End If

        ' The selection is captured before applying because UpdateTree rebuilds the nodes, and
        ' SelectNodes restores it afterwards.
        Dim rings = SelectableRingsStopesTree2.GetSelectedRings()

        If Not ApplyPrimingRules(removedBlasts, removedRules) = DialogResult.OK Then
            Return
        End If

        SelectableRingsStopesTree2.UpdateTree(_rings, False)
        SelectableRingsStopesTree2.SelectNodes(rings.ToArray())
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        _okClicked = False
        Close()
    End Sub

    Private Sub Dialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'if the applied rules button was clicked but some other other forms throws an unfotunate OK result
        'the form must still not close
        If _okClicked Then
            ' Closing with OK runs the full validate-and-apply sequence again; if it is declined
            ' or fails, the flag is reset and the close is cancelled so the user stays in the
            ' dialog.
            Dim removedBlasts As New List(Of Blast)()
            Dim removedRules As New List(Of Comparison)()
            If ValidateRePrimeOperation(removedBlasts, removedRules) = DialogResult.OK AndAlso
                ApplyPrimingRules(removedBlasts, removedRules) = DialogResult.OK Then
                SaveToStringMap()
            Else
                _okClicked = False
                e.Cancel = True
                Return
            End If
        Else
            ' When the grid has unsaved edits and the user does not confirm, the close is
            ' cancelled; otherwise every command from earlier Apply clicks is undone, so changes
            ' persist only through OK.
            If PrimingRuleGrid1.CheckGridUpdated() AndAlso
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Changes_to_the_priming_rules_that_have,
                                                     My.Resources.UI_Strings.str_Bulk_Priming,
                                                     Windows.Forms.MessageBoxButtons.OKCancel,
                                                     Windows.Forms.MessageBoxIcon.Warning) <> DialogResult.OK Then

                    e.Cancel = True
                    Return
            Else
                UndoApplyePrimingRules(_executedCommands)
            End If
        End If
    End Sub

    Private Sub BulkOperationsApplyPrimingRulesForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        LoadFromStringMap()
        Me.ActiveControl = Me.SelectableRingsStopesTree2
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles SelectableRingsStopesTree2.AfterCheck
        ' Only user-driven check changes update the buttons; checks made by code, such as during
        ' SelectNodes, are ignored.
        If e.Action <> DevComponents.AdvTree.eTreeAction.Code Then
            ToggledRingCheckedStateAssociatedWithSelectedStopes()
        End If
    End Sub

    Private Sub PrimingRuleGrid1_RulesUpdated(sender As Object, e As EventArgs) Handles PrimingRuleGrid1.RulesUpdated
        ToggledRingCheckedStateAssociatedWithSelectedStopes()
    End Sub

    'Returns resions why A rule update is not possible
    Private Function ValidateRePrimeOperation(ByRef removedBlast As List(Of Blast),
                                              ByRef removedRules As List(Of Comparison)) As DialogResult
        Dim res As DialogResult

        If _rings Is Nothing Then
            'All rings are selected, and if priming rules are replaced, all holes will be reprimed, even locked holes.

            Return DialogResult.OK
        Else
            ' Blast ids from all ticked rings are merged, then de-duplicated because several rings
            ' can share one blast.
            Dim blastIndices As New List(Of Integer)()

            For Each rngEntity In SelectableRingsStopesTree2.GetSelectedRings()
                blastIndices.AddRange(rngEntity.GetBlastIDsAssociatedWithRing(True))
            Next

            blastIndices = blastIndices.Distinct().ToList()

            If blastIndices.Count = 0 Then
                'If none of the selected rings have a blast (in the active scenario), then adding priming rules will not overwrite any blasts.

                Return DialogResult.OK
            Else
                Dim blasts = New List(Of Blast)()


                ' Only blasts locked for adding or removing priming are collected; for ids {3, 7}
                ' where only 7 is locked, blasts holds just blast 7, and those collected blasts
                ' are what gets deleted.
                For Each lockedBlastIndex In blastIndices
                    If _rings.Scenario.Blasts(lockedBlastIndex).IsSafeLocked(Blast.LockedBit.PrimingAdd Or Blast.LockedBit.PrimingRemove) Then
                        blasts.Add(_rings.Scenario.Blasts(lockedBlastIndex))
                    End If
                Next


                Dim warningMessage As String = String.Empty

                If blasts.Count = 0 Then
                    warningMessage = My.Resources.UI_Strings.str_RePrime_Warning_Without_locked
                Else
                    Dim blastIDs As New StringBuilder()
                    For Each blast In blasts
                        ' The first blast gets no separator, so two locked blasts A and B read "A,
                        ' B".
                        blastIDs.Append(If(blasts(0) Is blast, "", ", ") & blast.Id)
                    Next

                    warningMessage = String.Format(My.Resources.UI_Strings.str_RePrime_Warning_With_Locked, blastIDs.ToString())

                End If

                res = MessageBox.Show(Me, warningMessage, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

                ' On Yes the comparisons used by the locked blasts are queued for deletion and the
                ' ByRef list is replaced by the locked blasts; No or Cancel is passed back and
                ' callers treat it as not OK.
                If res = DialogResult.Yes Then
                    removedRules.AddRange(_global.ActiveProject.GetUsedComparisonsInBlasts(blasts))
                    removedBlast = blasts
                Else
                    Return res
                End If
            End If
        End If

        Return DialogResult.OK
    End Function

    Private Sub ToggledRingCheckedStateAssociatedWithSelectedStopes()
        Dim selectedRings = Me.SelectableRingsStopesTree2.GetSelectedRings()


        ' Both buttons start disabled and are re-enabled only when at least one ring is ticked.
        btn_ok.Enabled = False
        btn_apply.Enabled = False

        If selectedRings Is Nothing OrElse Not selectedRings.Any() Then Return

        btn_ok.Enabled = True
        btn_apply.Enabled = True
    End Sub

    Private Function ApplyPrimingRules(removedBlasts As List(Of Blast),
                                                     removedRules As List(Of Comparison)) As DialogResult

        ' Apply is re-enabled here only when the update command cannot run or reports an error.
        btn_apply.Enabled = False

        ' A local stack keeps this run separate, so a failure undoes only this run and leaves
        ' commands from earlier Apply clicks in place.
        Dim sucessfullyExecutedCommands As New Stack(Of IUndoableCommand)

        Dim removeRuleCommand As IUndoableCommand = Nothing


        ' Comparisons are removed before blasts; undo pops in reverse, restoring blasts before
        ' comparisons.
        If removedRules.Count > 0 Then
            removeRuleCommand = New Commands.Project.DeleteComparisonCommand(_global.ActiveProject, removedRules)

            removeRuleCommand.Execute()
            sucessfullyExecutedCommands.Push(removeRuleCommand)
        End If

        If removedBlasts.Count > 0 Then
            Dim deleteBlast = New Commands.Scenario.DeleteBlastCommand(_global.ActiveProject.ActiveScenario, removedBlasts, _global.ActiveProject)

            If deleteBlast.CanExecute() Then
                deleteBlast.Execute()

                sucessfullyExecutedCommands.Push(deleteBlast)
            Else
                ' Failing to delete the locked blasts undoes the rule deletion and aborts the
                ' whole operation.
                UndoApplyePrimingRules(sucessfullyExecutedCommands)
                Return DialogResult.Cancel
            End If
        End If


        ' The grid rules are copied to a list when the command is built.
        Dim updatePrimingRules = New Commands.RingEntityList.UpdateSelectedRingsWithPrimingRulesCommand(PrimingRuleGrid1.Controller.Rules.ToList,
                                                                             _rings,
                                                                             SelectableRingsStopesTree2.GetSelectedRings())


        If Not updatePrimingRules.CanExecute() Then
            UndoApplyePrimingRules(sucessfullyExecutedCommands)
            btn_apply.Enabled = True
            Return DialogResult.Cancel
        Else
            Dim formatter = New BulkPrimingRulesCommandErrorMessageFormatter

            ' The missing primer or detonator warning comes only after CanExecute passes; choosing
            ' OK on it continues with the incomplete rules.
            If ValidatePrimingRulesForBulkOperation() = System.Windows.Forms.DialogResult.Cancel Then
                UndoApplyePrimingRules(sucessfullyExecutedCommands)
                Return System.Windows.Forms.DialogResult.Cancel
            End If

            ' Priming point events are suppressed during the update so they are not raised for
            ' each change, then all suppression is ended.
            _global.InteractionObject.EventSuppressionBegin(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged Or ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged)

            Commands.ExecuteCommandPromptForKeepChanges.Execute(updatePrimingRules, Me, False, formatter, Nothing)

            _global.InteractionObject.EventSupprssionEndAll()

            ' Pushed before the error check so an update that reports an error is undone together
            ' with the deletions.
            sucessfullyExecutedCommands.Push(updatePrimingRules)

            If updatePrimingRules.GetErrorCode().CompareTo(Commands.RingEntityList.UpdateSelectedRingsWithPrimingRulesCommand.Errors.None) <> 0 Then
                UndoApplyePrimingRules(sucessfullyExecutedCommands)
                btn_apply.Enabled = True
                Return DialogResult.Cancel
            Else
                ' Enumerating a stack yields the top first, so Reverse gives execution order; for
                ' pushes rule, blast, update, they move across in that order and update ends on
                ' top.
                For Each Command As IUndoableCommand In sucessfullyExecutedCommands.Reverse()
                    _executedCommands.Push(Command)
                Next

                Return DialogResult.OK
            End If
        End If
    End Function

    ''' <summary>
    ''' Pops until empty, so the passed stack is drained; null entries are skipped, and it is used
    ''' for both a single run and _executedCommands.
    ''' </summary>
    Private Sub UndoApplyePrimingRules(commandsToUndo As Stack(Of UUBase.Commands.IUndoableCommand))
        If Not commandsToUndo Is Nothing Then
            'fire events once with batched update from NestedObjectWatcher
            _global.InteractionObject.EventSuppressionBegin(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged Or ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged)

            While commandsToUndo.Count > 0
                Dim currentCommand = commandsToUndo.Pop()
                If Not currentCommand Is Nothing Then
                    currentCommand.Undo()
                End If
            End While

            _global.InteractionObject.EventSupprssionEndAll()
        End If
    End Sub

    Private Function ValidatePrimingRulesForBulkOperation() As DialogResult
        Dim res As DialogResult

        ' An empty or missing rule list needs no check and passes.
        If PrimingRuleGrid1.Controller.Rules Is Nothing OrElse PrimingRuleGrid1.Controller.Rules.Count = 0 Then
            Return DialogResult.OK
        Else

            For Each rule In PrimingRuleGrid1.Controller.Rules
                ' The first rule lacking a detonator or primer shows one warning, and its result
                ' decides the outcome: OK continues, Cancel aborts.
                If rule.Detonator Is Nothing OrElse rule.Primer Is Nothing Then
                    res = MessageBox.Show(My.Resources.UI_Strings.str_Rules_without_primer_and_detonator,
                          My.Resources.UI_Strings.str_Bulk_Priming,
                          Windows.Forms.MessageBoxButtons.OKCancel,
                          Windows.Forms.MessageBoxIcon.Warning)
                    Return res
                End If
            Next
        End If

        Return DialogResult.OK
    End Function

    Private Sub BulkOperationsApplyPrimingRulesForm_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Opens the help topic for the bulk priming window.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_BULK_PRIMING_WINDOW)
    End Sub
End Class
