' Undoable show or hide of one blast: InternalBackup saves the blast's current visibility, execute
' sets the requested one, and undo writes the saved value back. HideAllOtherBlastsCommand builds
' one of these per blast, so each keeps its own earlier state.
Imports UUBase
Public Class UpdateBlastVisibilityCommand
    Inherits AbstractUndoableCommand

    Private _Blast As Blast
    Private _NewVisibility As Boolean
    Private _PreviousVisibility As Boolean

    ''' <summary>
    ''' The blast is not checked here; a Nothing blast is reported as InvalidBlast by the error
    ''' checks instead.
    ''' </summary>
    Public Sub New(blast As Blast, newVisibility As Boolean)
        _Blast = blast
        _NewVisibility = newVisibility
    End Sub


    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_ChangeBlastVisibility
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        _PreviousVisibility = _Blast.Visible

    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        _Blast.Visible = _NewVisibility
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        _Blast.Visible = _PreviousVisibility
    End Sub

    ''' <summary>
    ''' Setting a blast to the visibility it already has is not treated as an error.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)
        If _Blast Is Nothing Then ErrorList.Add(ErrorCodes.InvalidBlast)
        Return ErrorList
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)
        If _Blast Is Nothing Then ErrorList.Add(ErrorCodes.InvalidBlast)

        Return ErrorList
    End Function

End Class
