' Changes how far a hole's collar is offset, as a command object that checks its preconditions
' before acting. The constructor stores the requested value, GetErrorCode reports the first unmet
' precondition, CanExecute is true only when that code is Errors.None, and Execute hands the value
' and the ring to Hole.UpdateCollarOffset.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Holes
    Partial Public Class UpdateHoleCollarOffsetCommand : Inherits AbstractHoleCommand

        Private ReadOnly _value As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, value As Double)
            MyBase.New(hole, ringEntity)
            _value = value
        End Sub


        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Collar_Offset
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            ' MyBase.Execute runs before this check, so whatever the base class does there has
            ' already happened when the exception is thrown.
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            Hole.UpdateCollarOffset(_value, RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        ''' <summary>
        ''' Checks run in order and the first failure is returned, so RingEntity is known to be
        ''' non-Nothing before RingEntity.RingSet is read.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            If RingEntity Is Nothing Then Return Errors.NoRing
            If RingEntity.RingSet Is Nothing Then Return Errors.NoRingSet

            If RingEntity.getPlane() Is Nothing Then Return Errors.NoPlane

            If Hole.isInBlast Then Return Errors.InBlast
            ' Any non-Nothing Surveyed value blocks the edit, whatever it holds.
            If Not Hole.Surveyed Is Nothing Then Return Errors.Surveyed
            If Hole.IsLocked Then Return Errors.Locked
            Return Errors.None
        End Function

    End Class
End Namespace
