' Inserts a batch of ring entities into a ring set as an undoable command, and removes them again
' on undo. The backup step records the ring set's scenario and that scenario's project. Undo
' validation uses them to confirm that the project still holds the scenario, the scenario the ring
' set and the ring set every added ring. Execution validation rejects a missing ring set, an empty
' or all-null batch, and rings already present; execution then skips null entries. The nested
' formatter turns each error code raised here into a localized UI string.
Imports System.Collections.Generic
Imports System.Threading
Imports calmeZo.Objects
Imports UUBase
Imports UUBase.Common.EqualityComparers

Public Class AddRingsToRingsetCommand : Inherits AbstractUndoableCommand
    ''' <summary>
    ''' Rings to insert; the batch may contain Nothing entries, which execution filters out.
    ''' </summary>
    Private _ringEntities As IEnumerable(Of RingEntity)
    Private _ringSet As RingSet
    Private _scenario As Scenario
    Private _project As Project

    Public Sub New(ringEntities As IEnumerable(Of RingEntity), ringset As RingSet)
        _ringEntities = ringEntities
        _ringSet = ringset
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Add_Ring
        End Get
    End Property

    ''' <summary>
    ''' Records the owning scenario and project so the undo checks can test the whole ownership
    ''' chain later.
    ''' </summary>
    Protected Overrides Sub InternalBackup()
        _scenario = _ringSet.Scenario
        _project = _scenario.Project
    End Sub

    Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
        Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)
        ' One comparer instance is shared by every Contains call below, so membership is decided
        ' by this comparer rather than by the entities' own Equals.
        Dim comparer As New ObjectReferenceComparer

        If _project Is Nothing Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoProject)
        End If

        If _ringSet Is Nothing Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoRingSet)
        End If

        If _scenario Is Nothing Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoScenario)
        End If

        ' Each link test runs only when its parent is non-null, so a missing project or scenario
        ' skips the membership test that depends on it.
        If _project IsNot Nothing AndAlso Not _project.Scenarios.Contains(_scenario, comparer) Then
            errors.Add(ErrorCodes.CommonCommandErrors_ScenarioNotInProject)
        End If

        If _scenario IsNot Nothing AndAlso Not _scenario.RingSets.Contains(_ringSet, comparer) Then
            errors.Add(ErrorCodes.CommonCommandErrors_RingSetNotInScenario)
        End If

        If _ringSet IsNot Nothing AndAlso _ringEntities IsNot Nothing Then
            ' The loop exits at the first entity missing from the ring set, so this error is added
            ' at most once.
            For Each entity As RingEntity In _ringEntities
                If Not _ringSet.RingEntities.Contains(entity, comparer) Then
                    errors.Add(ErrorCodes.CommonCommandErrors_RingNotInRingSet)
                    Exit For
                End If
            Next
        End If

        Return errors
    End Function

    Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
        Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

        If _ringSet Is Nothing Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoRingSet)
        End If

        ' An empty list counts as having nothing to add: with no entries, or only Nothing entries,
        ' Where yields nothing and Any is False.
        If _ringEntities Is Nothing OrElse Not _ringEntities.Where(Function(re) re IsNot Nothing).Any Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoAddedItems)
        End If

        If _ringSet IsNot Nothing AndAlso _ringEntities IsNot Nothing Then
            For Each entity As RingEntity In _ringEntities
                ' Null entries are skipped as in execution, and a single ring already in the set
                ' blocks the whole batch.
                If entity IsNot Nothing AndAlso _ringSet.RingEntities.Contains(entity, New ObjectReferenceComparer) Then
                    errors.Add(ErrorCodes.AddRingCommand_RingAlreadyExists)
                    Exit For
                End If
            Next
        End If

        Return errors
    End Function

    Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
        ' Drops Nothing entries, which the execution checks allowed through.
        Dim entities As IEnumerable(Of RingEntity) = _ringEntities.Where(Function(re) re IsNot Nothing)
        For Each entity As RingEntity In entities
            ' The index is computed against the list as it stands, so rings inserted earlier in
            ' this loop can shift the position found for later ones.
            Dim index As Integer = RingsetExtensions.GetIndex(_ringSet, entity.Ring.plane)
            _ringSet.RingEntities.Insert(index, entity)
        Next
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
        ' Undo keeps no indices, because each entity is removed by value wherever GetIndex placed
        ' it.
        For Each entity As RingEntity In _ringEntities
            _ringSet.RingEntities.Remove(entity)
        Next
    End Sub

    ''' <summary>
    ''' Supplies display text for this command's error codes through the shared formatter interface.
    ''' </summary>
    Public Class ErrorMessageFormatter : Implements UUBase.Commands.IErrorCodeMessageFormatter

        Public ReadOnly Property ErrorCodeType As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
            Get
                Return GetType(ErrorCodes)
            End Get
        End Property

        Public Function GetErrorString(errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
            Dim result As String
            ' Values that ErrorCodes does not define get the generic unknown-error text, as do
            ' defined codes that no Case below lists.
            If Not [Enum].IsDefined(GetType(ErrorCodes), errorCode) Then
                result = My.Resources.UI_Strings.str_An_unknown_error_occurred_while
            Else
                ' The boxed Enum is converted through Int32 so it can be matched against
                ' ErrorCodes members.
                Dim code As ErrorCodes = CType(Convert.ToInt32(errorCode), ErrorCodes)
                Select Case code
                    Case ErrorCodes.CommonCommandErrors_NoProject
                        result = My.Resources.UI_Strings.str_The_source_project_cannot_be_found
                    Case ErrorCodes.CommonCommandErrors_NoScenario
                        result = My.Resources.UI_Strings.str_The_source_scenario_cannot_be_found
                    Case ErrorCodes.CommonCommandErrors_NoRingSet
                        result = My.Resources.UI_Strings.str_The_source_ring_set_cannot_be_found
                    Case ErrorCodes.CommonCommandErrors_ScenarioNotInProject
                        result = My.Resources.UI_Strings.str_The_source_scenario_is_no_longer_in_the
                    Case ErrorCodes.CommonCommandErrors_RingSetNotInScenario
                        result = My.Resources.UI_Strings.str_The_source_ring_set_is_no_longer_in_the
                    Case ErrorCodes.CommonCommandErrors_RingNotInRingSet
                        result = My.Resources.UI_Strings.str_An_added_ring_is_no_longer_in_the_ring
                    Case ErrorCodes.CommonCommandErrors_NoAddedItems
                        result = My.Resources.UI_Strings.str_There_are_no_rings_to_add_to_the_ring_set
                    Case ErrorCodes.AddRingCommand_RingAlreadyExists
                        result = My.Resources.UI_Strings.str_The_rings_already_exist_in_the_ring_set
                    Case Else
                        result = My.Resources.UI_Strings.str_An_unknown_error_occurred_while
                End Select
            End If
            Return result
        End Function
    End Class
End Class
