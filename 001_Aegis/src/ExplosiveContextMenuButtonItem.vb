' Abstract context menu button that pairs an explosive with the form's interaction object, so that
' subclasses can act on both when they are clicked.
Imports DevComponents.DotNetBar

Public MustInherit Class ExplosiveContextMenuButtonItem : Inherits ButtonItem

    Public Property Explosive As UUBase.Common.Core.Explosive
    Public Property InteractionObject As BlastManagementFormInteractionObject

    Public Sub New(interaction_object As BlastManagementFormInteractionObject, ex As UUBase.Common.Core.Explosive)

        MyBase.New()
        ' Subclass click handlers read these two values, and either can still be reassigned later
        ' through the public properties.
        InteractionObject = interaction_object
        Explosive = ex
    End Sub

End Class
