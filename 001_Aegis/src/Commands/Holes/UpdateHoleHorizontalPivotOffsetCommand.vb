' Moves a hole sideways about its pivot by a right-hand offset, as a validated command.
' GetErrorCode checks the ring set, the drill, the plane, the reference line and the pivoting
' region, then the hole's blast, survey and lock state. Execute runs only when that code is
' Errors.None and passes the offset and the ring to Hole.UpdatePivotOffset.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Holes
    Partial Public Class UpdateHoleHorizontalPivotOffsetCommand : Inherits AbstractHoleCommand

        Private ReadOnly _rightOffset As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, rightOffset As Double)
            MyBase.New(hole, ringEntity)
            _rightOffset = rightOffset
        End Sub


        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Horizontal_Pivot_Offset
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            ' The ring is passed without its ring set, although the ring set's Drill and
            ' ReferenceLine were both checked in GetErrorCode.
            Hole.UpdatePivotOffset(_rightOffset, Me.RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        ''' <summary>
        ''' The first failed check is returned, so ring-level problems are reported before the
        ''' hole's blast, survey or lock state. This command returns NoPivotingRegion where the
        ''' collar spacing commands return NoPivotRegion.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            If RingEntity Is Nothing Then Return Errors.NoRing
            If RingEntity.RingSet Is Nothing Then Return Errors.NoRingSet
            If RingEntity.RingSet.Drill Is Nothing Then Return Errors.NoDrill
            If RingEntity.getPlane Is Nothing Then Return Errors.NoPlane
            If RingEntity.RingSet.ReferenceLine Is Nothing Then Return Errors.NoReferenceLine
            If RingEntity.PivotingRegion Is Nothing Then Return Errors.NoPivotingRegion
            If Hole.isInBlast Then Return Errors.InBlast
            If Not Hole.Surveyed Is Nothing Then Return Errors.Surveyed
            If Hole.IsLocked Then Return Errors.Locked
            Return Errors.None
        End Function

    End Class
End Namespace
