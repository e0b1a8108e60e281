' Deletes charges from several ring entities as one undoable step. One DeleteChargesCommand is
' queued per dictionary key, holding that key's charge list. The name comes from resources, and
' errors come from the sub-commands.
Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Ringset

Public Class BulkDeleteChargesCommand
    Inherits AbstractUndoableCompoundCommand

#Region "Constructor"
    Public Sub New(chargesToDelete As Dictionary(Of RingEntity, List(Of Charge)))
        MyBase.New()
        Dim chargeDeleteCmds As New Queue(Of UUBase.AbstractUndoableCommand)
        ' Queue order follows the dictionary's key enumeration. An empty dictionary leaves the
        ' queue empty.
        For Each entity As RingEntity In chargesToDelete.Keys
            Dim deleteCmd As New Aegis.Commands.Charges.DeleteChargesCommand(chargesToDelete(entity), entity)
            chargeDeleteCmds.Enqueue(deleteCmd)
        Next
        Me.Commands = chargeDeleteCmds
    End Sub
#End Region


#Region "Public Methods"
    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Delete_Charge
        End Get
    End Property
#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Both error lists are the sub-commands' own, with nothing added at this level.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandExecutionErrors
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Return MyBase.GetSubCommandUndoErrors
    End Function

#End Region


End Class
