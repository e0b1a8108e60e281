' Deletes blasts from a scenario and can put them back with their charges' blast ids, sequences
' and priming-point times restored. Execute first records each blast's position in the scenario's
' blast list and a snapshot of its charges, keyed by that position, then deletes the blasts
' through the scenario. Undo reinserts them at those positions, rewrites the charge data,
' refreshes the scenario's charge lists and reselects the blast that was active when the command
' was built.
Imports Aegis.Extensions
Imports UUBase.Commands
Imports UUBase.Common.Core

Namespace Commands.Scenario

    Public Class DeleteBlastCommand
        Implements IUndoableCommand

        ''' <summary>
        ''' Per-charge state captured before deletion; primeTimes maps each priming point to its
        ''' prime time.
        ''' </summary>
        Private Class ChargeSnapshot
            Public charge As Charge
            Public seq As Integer
            Public insertedindex As Integer
            Public primeTimes As New Dictionary(Of PrimingPoint, Double)
        End Class

        Public Enum Errors
            None = 0
            NullScenario
            MismachScenarioAndBlast
            UsedBlastInComparison
        End Enum

        Public ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
            Get
                Return My.Resources.UI_Strings.str_Delete_Blasts
            End Get
        End Property

        Private ReadOnly prj As Aegis.Project
        Private ReadOnly scenario As Aegis.Scenario
        Private ReadOnly ActiveBlastInOldActiveScenario As Blast
        ''' <summary>
        ''' Keyed by the blast's former index in scenario.Blasts; each entry pairs the blast with
        ''' snapshots of its charges.
        ''' </summary>
        Private slotTDic As New Dictionary(Of Integer, Tuple(Of Blast, List(Of ChargeSnapshot)))
        Private blastsToDelete As IEnumerable(Of Blast)


        Public Sub New(ByVal targetScenario As Aegis.Scenario, ByVal targetBlasts As IEnumerable(Of Blast), proj As Aegis.Project)
            prj = proj
            scenario = targetScenario
            ' Captured at construction rather than at Execute, so Undo reselects whatever blast
            ' was active when the command was created.
            ActiveBlastInOldActiveScenario = targetScenario?.ActiveBlast
            blastsToDelete = targetBlasts
        End Sub

        Public Sub Undo() Implements IUndoableCommand.Undo
            ' Ascending order puts each Insert back at its old index. Deleting indices 1 and 3
            ' from [A,B,C,D] leaves [A,C]; inserting B at 1 gives [A,B,C], then inserting D at 3
            ' gives [A,B,C,D].
            For Each inputval In slotTDic.Keys.OrderBy(Function(k) k).ToList()
                Dim itm As Blast = slotTDic(inputval).Item1
                Dim ts As List(Of ChargeSnapshot) = slotTDic(inputval).Item2

                For Each tmp As ChargeSnapshot In ts
                    If tmp.charge Is Nothing = False Then
                        ' The charge's blast id is set to the blast's former list index, which is
                        ' this entry's key.
                        tmp.charge.BlastId = inputval
                        tmp.charge.Sequence = tmp.seq

                        ' Only points still attached to this same charge get their old time back.
                        For Each p In tmp.primeTimes.Keys
                            If p.Charge Is tmp.charge Then
                                p.PrimeTime = tmp.primeTimes(p)
                            End If
                        Next
                    End If
                Next

                scenario.Blasts.Insert(inputval, itm)
            Next

            scenario.UpdateBlastsChargeList()
            scenario.ActiveBlast = ActiveBlastInOldActiveScenario
            slotTDic.Clear()
        End Sub

        Private Sub saveTemp()
            For Each bst In blastsToDelete
                Dim index As Integer = scenario.Blasts.IndexOf(bst)

                ' Blasts not found in the scenario get no snapshot, so Undo does not restore them.
                If index > -1 Then
                    Dim lst As New List(Of ChargeSnapshot)


                    For Each charge In bst.Charges
                        Dim tmp As New ChargeSnapshot
                        ' save charge
                        tmp.charge = charge
                        tmp.seq = charge.Sequence
                        tmp.insertedindex = index

                        For Each p In charge.primingPoints
                            tmp.primeTimes.Add(p, p.PrimeTime)
                        Next

                        lst.Add(tmp)
                    Next

                    ' A blast listed twice yields the same index, and Dictionary.Add then throws
                    ' an ArgumentException.
                    slotTDic.Add(index, Tuple.Create(bst, lst))
                End If
            Next
        End Sub

        Public Sub Execute() Implements IUndoableCommand.Execute
            ' Do ... Loop While 0 runs once; Exit Do works as an early return when there is
            ' nothing to delete.
            Do
                If blastsToDelete Is Nothing Then
                    Exit Do
                End If

                If blastsToDelete.Count = 0 Then
                    Exit Do
                End If

                saveTemp()
                Dim tmp As Blast() = blastsToDelete.ToArray.Clone
                For Each blst As Blast In tmp
                    scenario.DeleteBlast(blst)
                Next

            Loop While 0
        End Sub

        Public Sub Redo() Implements IUndoableCommand.Redo
            Throw New NotImplementedException()
        End Sub

        Public Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute
            Return Convert.ToInt32(GetErrorCode()) = Errors.None
        End Function

        Private Function usedInComparison() As Boolean
            Return prj.GetUsedComparisonsInBlasts(blastsToDelete).Count > 0
        End Function

        Private Function haveDiffScenario() As Boolean
            ' Returns True only when every blast belongs to this scenario. Any mismatch gives
            ' False, which GetErrorCode maps to MismachScenarioAndBlast.
            For Each bOld As Blast In blastsToDelete
                If bOld.Scenario IsNot scenario Then
                    Return False
                End If
            Next
            Return True
        End Function

        Public Function GetErrorCode() As [Enum] Implements IUndoableCommand.GetErrorCode
            ' Checks run in order: a missing scenario or blast list gives NullScenario, then a
            ' scenario mismatch is checked, then use in a comparison.
            Do
                If scenario Is Nothing Then Exit Do
                If scenario.Blasts Is Nothing Then Exit Do

                If Not haveDiffScenario() Then
                    Return Errors.MismachScenarioAndBlast
                End If

                If usedInComparison() Then
                    Return Errors.UsedBlastInComparison
                Else
                    Return Errors.None
                End If
            Loop While 0

            Return Errors.NullScenario
        End Function
    End Class
End Namespace
