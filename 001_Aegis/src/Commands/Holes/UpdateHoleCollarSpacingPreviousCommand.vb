' Moves a hole so that its collar sits a desired distance from the previous hole in the ring, as a
' validated command. GetErrorCode checks the ring context, the ring generator, the pivoting region
' and the previous hole. Execute runs only when that code is Errors.None and calls
' Hole.UpdateHoleWithDesiredCollarSpacing with the previous hole as the neighbour. The next-hole
' command calls the same method with False as the final argument.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Holes
    Partial Public Class UpdateHoleCollarSpacingPreviousCommand : Inherits AbstractHoleCommand

        Private ReadOnly _prevHole As Hole
        Private ReadOnly _desiredSpacing As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, previousHole As Hole, desiredSpacing As Double)
            MyBase.New(hole, ringEntity)
            _prevHole = previousHole
            _desiredSpacing = desiredSpacing
        End Sub


        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Collar_Spacing_Previous
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            ' True as the final argument selects the previous-neighbour case of this shared
            ' method; the next-hole command passes False.
            Hole.UpdateHoleWithDesiredCollarSpacing(RingEntity.RingSet, RingEntity, _prevHole, _desiredSpacing, True)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        ''' <summary>
        ''' The first failing check is returned, and the null checks come before the members they
        ''' guard, so RingEntity.RingSet.RingGenerator is read only after RingSet is known to exist.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            If RingEntity Is Nothing Then Return Errors.NoRing
            If RingEntity.RingSet Is Nothing Then Return Errors.NoRingSet

            If RingEntity.getPlane() Is Nothing Then Return Errors.NoPlane
            If RingEntity.RingSet.RingGenerator Is Nothing Then Return Errors.NoRingGenerator
            If RingEntity.PivotingRegion Is Nothing Then Return Errors.NoPivotRegion

            ' The previous hole is checked only after every ring check passes.
            If _prevHole Is Nothing Then Return Errors.NoPrevHole
            If Hole.isInBlast Then Return Errors.InBlast
            If Not Hole.Surveyed Is Nothing Then Return Errors.Surveyed
            If Hole.IsLocked Then Return Errors.Locked

            Return Errors.None
        End Function
    End Class
End Namespace
