' Builds one undoable step that creates a new blast, named by the scenario's GetUniqueBlastName
' and given the chosen color, and assigns the given charges to it. Both steps go into the
' sub-command queue the base class holds, and error reporting is left to those sub-commands.
Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Ringset

Public Class AssignChargesToNewBlastCommand
    Inherits AbstractUndoableCompoundCommand

#Region "Constructor"
    Public Sub New(scenario As Scenario, color As Color, charges As List(Of Charge))
        MyBase.New()
        Dim chargeDeleteCmds As New Queue(Of UUBase.AbstractUndoableCommand)
        Dim chargeBlast As New Blast(scenario.GetUniqueBlastName)
        chargeBlast.Color = color
        Dim addBlastCmd As New AddBlastToScenarioCommand(chargeBlast, scenario)

        Dim assignCmd As New Aegis.Commands.Charges.UpdateChargeBlastAssignmentCommand(charges, chargeBlast, scenario)
        ' The add command is queued ahead of the assignment that refers to the new blast. The
        ' queue's name notwithstanding, it holds these two commands.
        chargeDeleteCmds.Enqueue(addBlastCmd)
        chargeDeleteCmds.Enqueue(assignCmd)
        Me.Commands = chargeDeleteCmds
    End Sub
#End Region


#Region "Public Methods"
    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_AssignChargesToNewBlast
        End Get
    End Property
#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Execution and undo errors are those of the queued sub-commands.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandExecutionErrors
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandUndoErrors
    End Function

#End Region


End Class
