Namespace Common.DataStructures

    ''' <summary>
    ''' Items split around a center item: LeftSide and RightSide each ordered from the item next to
    ''' the center outwards.
    ''' </summary>
    Public Class BisectedList(Of T)

        Public Sub New(leftSide As List(Of T), rightSide As List(Of T), center As T)
            Me.LeftSide = leftSide
            Me.RightSide = rightSide
            Me.Center = center
        End Sub

        Public ReadOnly Property LeftSide As List(Of T)
        Public ReadOnly Property RightSide As List(Of T)
        Public ReadOnly Property Center As T

    End Class

End Namespace
