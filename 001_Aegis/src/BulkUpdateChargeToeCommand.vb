' Sets the toe of charges on several ring entities as one undoable step. Each ring entity key
' yields one UpdateChargeToeCommand with its own charge list and the shared value, exactValue flag
' and minimum charge length. Execution and undo errors are those of the sub-commands.
Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Ringset

Public Class BulkUpdateChargeToeCommand
    Inherits AbstractUndoableCompoundCommand

#Region "Constructor"
    ''' <summary>
    ''' The optional arguments default to an exact value and a minimum charge length of 0.001. They
    ''' pass unchanged to each per-entity command.
    ''' </summary>
    Public Sub New(charges As Dictionary(Of RingEntity, List(Of Charge)), value As Double, _
                   Optional exactValue As Boolean = True, _
                   Optional minimumChargeLength As Double = 0.001)
        MyBase.New()
        Dim updateCmds As New Queue(Of UUBase.AbstractUndoableCommand)
        For Each entity As RingEntity In charges.Keys
            Dim updateCmd As New Aegis.Commands.Charges.UpdateChargeToeCommand(charges(entity), entity, value, exactValue, minimumChargeLength)
            updateCmds.Enqueue(updateCmd)
        Next
        Me.Commands = updateCmds
    End Sub
#End Region


#Region "Public Methods"
    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Charge_Toe
        End Get
    End Property
#End Region

#Region " Protected Methods "

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandExecutionErrors
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandUndoErrors
    End Function

#End Region


End Class
