' Compound command that runs and undoes as one named step; its execution and undo errors come only
' from its sub-commands, with no checks of its own.
Imports UUBase
Imports UUBase.Commands

Partial Public Class InitializeBlastColorsCommand
    Inherits AbstractUndoableCompoundCommand

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_InitializeColors
        End Get
    End Property

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList = MyBase.GetSubCommandExecutionErrors()

        Return ErrorList
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList = MyBase.GetSubCommandUndoErrors()

        Return ErrorList
    End Function

End Class
