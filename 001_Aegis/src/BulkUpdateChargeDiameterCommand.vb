' Applies one diameter change to charges on several rings as a single compound command: one
' UpdateChargeDiameterCommand per ring receives that ring's charges plus the shared value,
' exactValue flag and minimum diameter, and error checks come only from those subcommands.
Imports Aegis.Commands.Charges
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Core

Public Class BulkUpdateChargeDiameterCommand
    Inherits AbstractUndoableCompoundCommand

    Public Sub New(charges As Dictionary(Of RingEntity, List(Of Charge)), value As Double, Optional exactValue As Boolean = True, Optional minimumChargeDiameter As Double = 0.001)
        Dim newCommands As New Queue(Of AbstractUndoableCommand)


        ' Every subcommand gets the same value and options; only the ring and its charge list
        ' differ between them.
        For Each ring In charges.Keys
            newCommands.Enqueue(New UpdateChargeDiameterCommand(charges(ring), ring, value, exactValue, minimumChargeDiameter))
        Next
        Commands = newCommands
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Charge_Diameter
        End Get
    End Property

    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Return GetSubCommandExecutionErrors()
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Return GetSubCommandUndoErrors()
    End Function
End Class
