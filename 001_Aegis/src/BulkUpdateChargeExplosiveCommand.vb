' Assigns one explosive to charges across several rings as a single compound command, queuing one
' UpdateChargeExplosiveCommand per ring key with that ring's charge list, all sharing the same
' newExplosive.
Imports Aegis.Commands.Charges
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Core

Public Class BulkUpdateChargeExplosiveCommand
    Inherits AbstractUndoableCompoundCommand

    Public Sub New(charges As Dictionary(Of RingEntity, List(Of Charge)), newExplosive As Explosive)
        Dim newCommands As New Queue(Of AbstractUndoableCommand)
        For Each ring In charges.Keys
            newCommands.Enqueue(New UpdateChargeExplosiveCommand(charges(ring), ring, newExplosive))
        Next
        Commands = newCommands
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Charge_Explosive
        End Get
    End Property

    ''' <summary>
    ''' Adds no checks of its own; execution and undo errors are whatever the queued subcommands
    ''' report.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Return GetSubCommandExecutionErrors()
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Return GetSubCommandUndoErrors()
    End Function
End Class
