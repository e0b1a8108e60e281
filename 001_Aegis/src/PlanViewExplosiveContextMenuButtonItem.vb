''' <summary>
''' Plan view menu item that, after the base click handling, passes its explosive to the interaction
''' object's SelectAllInActiveRingSet.
''' </summary>
Public Class PlanViewExplosiveContextMenuButtonItem : Inherits ExplosiveContextMenuButtonItem

    Public Sub New(interaction_object As BlastManagementFormInteractionObject, ex As UUBase.Common.Core.Explosive)

        MyBase.New(interaction_object, ex)
    End Sub

    Protected Overrides Sub OnClick()

        MyBase.OnClick()


        ' With no explosive set, a click does nothing beyond the base handling.
        If Not Explosive Is Nothing Then


        InteractionObject.SelectAllInActiveRingSet(Explosive)


        End If


    End Sub


End Class
