' Groups per-ring collar updates into one compound command: the constructor builds one
' UpdateChargeCollarCommand for each ring key, passing that ring's charge list with the shared
' value and options, and both error queries defer to those subcommands.
Imports Aegis.Commands.Charges
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Core

Public Class BulkUpdateChargeCollarCommand
    Inherits AbstractUndoableCompoundCommand

    Public Sub New(charges As Dictionary(Of RingEntity, List(Of Charge)), value As Double, Optional exactValue As Boolean = True, Optional minimumChargeLength As Double = 0.001)
        Dim newCommands As New Queue(Of AbstractUndoableCommand)
        ' An empty dictionary leaves the queue empty; subcommands are queued in the order the
        ' dictionary enumerates its keys.
        For Each ring In charges.Keys
            newCommands.Enqueue(New UpdateChargeCollarCommand(charges(ring), ring, value, exactValue, minimumChargeLength))
        Next
        Commands = newCommands
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Charge_Collar
        End Get
    End Property

    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Return GetSubCommandExecutionErrors()
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Return GetSubCommandUndoErrors()
    End Function
End Class
