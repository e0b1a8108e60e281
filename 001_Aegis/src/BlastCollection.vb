' Keeps a scenario's blasts in an observable list and keeps the rest of the project in step as
' blasts come and go. Each added or replacing blast is pointed at the owning scenario, and its
' break mesh and field are registered in the project's CAD lists. Each removed blast is detached
' and its CAD objects are unregistered. Comparisons that use it are dropped, and charge blast ids
' at or above its position are renumbered. Clearing does its own cleanup, and listeners are
' notified only after all of this bookkeeping.
Imports System.Collections.Specialized
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Public Class BlastCollection
    Inherits ObservableCollectionWithElementPropertyChanged(Of Blast)

    ''' <summary>
    ''' The scenario stays fixed for the collection's life. Its project is read on each change, so a
    ''' scenario without a project skips all CAD and comparison bookkeeping.
    ''' </summary>
    Public Sub New(scenario As Scenario)
        _scenario = scenario
    End Sub

#Region "Properties"

    Private _scenario As Scenario

    Public ReadOnly Property Scenario As Scenario
        Get
            Return _scenario
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    Protected Overrides Sub OnCollectionChanged(e As NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            If e.Action = NotifyCollectionChangedAction.Remove Then
                ' The renumbering below shifts ids by one per removal, so only single-item
                ' removals are accepted. Replace notifications also carry old items, but they skip
                ' both this check and the renumbering.
                If e.OldItems.Count <> 1 Then Throw New Exception("Can only remove one blast at a time")
            End If
            For Each item As Blast In e.OldItems
                item.Scenario = Nothing
            Next

            'Remove any references in the charges to the blasts that are being removed.
            'Remove them from every ringset
            'Remove them from every ring
            'Remove them from every hole in the ring
            'Remove them from every slot
            'Remove them from every charge.
            Dim index = e.OldStartingIndex
            ' Each charge's BlastId is compared with the removed position. Removing the blast at
            ' index 2 sets charges with id 2 to -1 (unassigned, sequence -1), turns id 3 into 2
            ' and leaves id 1 alone.
            If e.Action = NotifyCollectionChangedAction.Remove Then
            For Each ringSet In _scenario.RingSets

                For Each r In ringSet.RingEntities
                    If r.Ring IsNot Nothing Then
                        ' Both ring holes and slot holes are walked, and holes without a charge
                        ' list are skipped.
                        For Each h In r.Ring.GetRingAndSlotHoles()
                            If h.Charges IsNot Nothing Then
                                For Each c In h.Charges
                                    If c.BlastId = index Then
                                        c.BlastId = -1
                                        c.Sequence = -1
                                    ElseIf c.BlastId > index Then
                                        c.BlastId -= 1
                                    End If
                                Next
                            End If
                        Next
                        ' Slot decks hold charges of the slot's holes, renumbered above; a deck's
                        ' BlastId follows its charges.
                    End If

                Next
            Next
            End If

            'We need to remove any Comparisons that are connected to the deleted blast!
            Dim invalidComparisons As New List(Of Comparison)

            ' Matching comparisons are gathered first and removed in a second loop, so
            ' Project.Comparisons is not changed while it is being enumerated. A comparison that
            ' uses the blast on both sides is gathered twice.
            If Scenario.Project IsNot Nothing Then
                For Each oi As Blast In e.OldItems
                    If oi.BreakMesh IsNot Nothing AndAlso Scenario.Project.CADMeshes IsNot Nothing Then Scenario.Project.CADMeshes.Remove(oi.BreakMesh)
                    If oi.Field IsNot Nothing AndAlso Scenario.Project.CADEntities IsNot Nothing Then Scenario.Project.CADEntities.Remove(oi.Field)

                    For Each x In Scenario.Project.Comparisons
                        If x.LeftBlasts.Contains(oi) Then
                            invalidComparisons.Add(x)
                        End If
                        If x.RightBlasts.Contains(oi) Then
                            invalidComparisons.Add(x)
                        End If
                    Next

                Next

                For Each x In invalidComparisons
                    'ReSharper disable once ConditionIsAlwaysTrueOrFalse
                    If Scenario.Project.Comparisons IsNot Nothing Then Scenario.Project.Comparisons.Remove(x)
                Next
            End If
        End If
        If e.NewItems IsNot Nothing Then
            For Each newBlast As Blast In e.NewItems
                ' New blasts join this scenario. Without a project, only this link is set and
                ' nothing is registered.
                newBlast.Scenario = Scenario
                If newBlast.BreakMesh IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then
                    Scenario.Project.CADMeshes.Add(newBlast.BreakMesh)
                End If
                If newBlast.Field IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then Scenario.Project.CADEntities.Add(newBlast.Field)

            Next
        End If
        ' Called last so handlers see the renumbered charges and the updated project lists.
        MyBase.OnCollectionChanged(e)
    End Sub

    Protected Overrides Sub ClearItems()
        ' Clear raises a reset that carries no old items, so detaching and CAD cleanup must happen
        ' here before the base clears. With no scenario, nothing is cleared at all.
        If Scenario IsNot Nothing Then
            For Each b In Me
                b.Scenario = Nothing
                If b.BreakMesh IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then
                    Scenario.Project.CADMeshes.Remove(b.BreakMesh)
                End If
                If b.Field IsNot Nothing Then
                    If Scenario.Project IsNot Nothing Then Scenario.Project.CADEntities.Remove(b.Field)
                End If
            Next

            Dim invalidComparisons As List(Of Comparison)
            If Scenario.Project IsNot Nothing Then
                ' Every comparison in the project is removed, not only ones touching these blasts.
                ' A copy is iterated so the live list can be changed during the loop.
                invalidComparisons = New List(Of Comparison)(Scenario.Project.Comparisons)
                For Each x In invalidComparisons
                    Scenario.Project.Comparisons.Remove(x)
                Next
            End If

            MyBase.ClearItems()
        End If
    End Sub

#End Region 'Methods

End Class
