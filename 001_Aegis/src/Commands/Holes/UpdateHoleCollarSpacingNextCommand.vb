' Moves a hole so that its collar sits a desired distance from the next hole in the ring, as a
' validated command. GetErrorCode checks the ring context, the ring generator, the pivoting region
' and the next hole. Execute runs only when that code is Errors.None and passes the ring set, the
' ring, the neighbour and the spacing to Hole.UpdateHoleWithDesiredCollarSpacing. The
' previous-hole command calls the same method and differs only in its neighbour and its final
' flag.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Holes
    Partial Public Class UpdateHoleCollarSpacingNextCommand : Inherits AbstractHoleCommand

        Private ReadOnly _nextHole As Hole
        Private ReadOnly _desiredSpacing As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, nextHole As Hole, desiredSpacing As Double)
            MyBase.New(hole, ringEntity)
            _nextHole = nextHole
            _desiredSpacing = desiredSpacing
        End Sub

        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Collar_Spacing_Next
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            ' The final False is what separates this call from the previous-hole command, which
            ' passes True with its previous hole in the same argument slot.
            Hole.UpdateHoleWithDesiredCollarSpacing(RingEntity.RingSet, RingEntity, _nextHole, _desiredSpacing, False)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        ''' <summary>
        ''' Checks run in order and the first failure wins, so a missing ring is reported as NoRing
        ''' even when the next hole is also missing.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            If RingEntity Is Nothing Then Return Errors.NoRing
            If RingEntity.RingSet Is Nothing Then Return Errors.NoRingSet

            If RingEntity.getPlane() Is Nothing Then Return Errors.NoPlane
            ' RingEntity.RingSet was checked above, so reading its RingGenerator here cannot fail
            ' on a missing ring set.
            If RingEntity.RingSet.RingGenerator Is Nothing Then Return Errors.NoRingGenerator
            If RingEntity.PivotingRegion Is Nothing Then Return Errors.NoPivotRegion

            If _nextHole Is Nothing Then Return Errors.NoNextHole
            If Hole.isInBlast Then Return Errors.InBlast
            If Not Hole.Surveyed Is Nothing Then Return Errors.Surveyed
            If Hole.IsLocked Then Return Errors.Locked
            Return Errors.None
        End Function
    End Class
End Namespace
