' Undoable change of one blast's colour: the colour in place before the change is saved in
' InternalBackup and written back by undo, while execute writes the new colour given to the
' constructor.
Imports UUBase

Public Class UpdateBlastColorCommand
    Inherits AbstractUndoableCommand

    Private _Blast As Blast
    Private _NewColor As Color
    Private _PreviousColor As Color

    Public Sub New(blast As Blast, newColor As Color)
        _Blast = blast
        _NewColor = newColor
    End Sub


    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_ChangeBlastColor
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        _PreviousColor = _Blast.Color

    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        _Blast.Color = _NewColor
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        _Blast.Color = _PreviousColor
    End Sub

    ''' <summary>
    ''' Only a missing blast blocks the change; any colour, including the one the blast already has,
    ''' is accepted.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)
        If _Blast Is Nothing Then ErrorList.Add(ErrorCodes.InvalidBlast)
        Return ErrorList
    End Function

    ''' <summary>
    ''' Undo needs only the blast; it writes back whatever _PreviousColor holds.
    ''' </summary>
    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)()
        If _Blast Is Nothing Then ErrorList.Add(ErrorCodes.InvalidBlast)

        Return ErrorList
    End Function

End Class
