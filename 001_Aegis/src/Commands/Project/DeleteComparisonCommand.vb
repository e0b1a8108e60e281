' Removes a chosen set of comparisons from a project and restores the project's whole comparison
' list on undo. Execute snapshots every comparison before removing anything, and Undo rebuilds the
' list from that snapshot, so Undo depends on Execute having run first.
Imports UUBase.Commands

Namespace Commands.Project
    Public Class DeleteComparisonCommand
        Implements IUndoableCommand

        Public Enum Errors
            None = 0
        End Enum

        Private prj As Aegis.Project
        Private targetCmps As IEnumerable(Of Comparison)
        ''' <summary>
        ''' Snapshot of the project's entire comparison list in its original order, filled by
        ''' saveTempCmps.
        ''' </summary>
        Private tmpCmps As New List(Of Comparison)

        Private Sub saveTempCmps()
            For Each c In prj.Comparisons
                tmpCmps.Add(c)
            Next
        End Sub
        Public ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
            Get
                Return My.Resources.UI_Strings.str_Delete_Comparisons
            End Get
        End Property
        Sub New(ByVal prj As Aegis.Project, ByVal targetComparision As IEnumerable(Of Comparison))
            Me.prj = prj
            Me.targetCmps = targetComparision
        End Sub

        Public Sub Undo() Implements IUndoableCommand.Undo
            prj.Comparisons.Clear()
            For Each c In tmpCmps
                prj.Comparisons.Add(c)
            Next
        End Sub

        Public Sub Redo() Implements IUndoableCommand.Redo
            Throw New NotImplementedException()
        End Sub

        Public Sub Execute() Implements IUndoableCommand.Execute
            saveTempCmps()
            ' The snapshot is taken before this check, so even an empty target set leaves Undo
            ' able to rebuild the list.
            If targetCmps.Count() = 0 Then
                Exit Sub
            End If
            ' Removals work on a copy, so changing prj.Comparisons does not alter the sequence
            ' being walked. Targets that are not in the project are skipped.
            Dim tmp As Comparison() = targetCmps.ToArray.Clone
            Dim i As Integer = 0
            While i < tmp.Length
                Dim ccmp As Comparison = tmp(i)
                If prj.Comparisons.Contains(ccmp) Then
                    prj.Comparisons.Remove(ccmp)
                End If
                i += 1
            End While
        End Sub
        Public Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute
            ' GetErrorCode only ever returns None, so this always yields True.
            Return Convert.ToInt32(GetErrorCode()) = DeleteComparisonCommand.Errors.None
        End Function

        Public Function GetErrorCode() As System.Enum Implements IUndoableCommand.GetErrorCode
            Return Errors.None
        End Function
    End Class
End Namespace
