' A DotNetBar menu item that hands the form's currently selected charges to a blast when clicked.
' The constructor used decides which blast it is: the one-argument form leaves Blast empty, so the
' charges go to a newly created blast. The two-argument form binds an existing blast and shows its
' Id as the caption.
Imports DevComponents.DotNetBar
Public Class BlastContextMenuButtonItem
    Inherits ButtonItem

    Private _blast As Blast
    Private _interaction_object As BlastManagementFormInteractionObject

    Public Property Blast As Blast
        Get
            Return _blast
        End Get
        Set(value As Blast)
            _blast = value
        End Set
    End Property

    Public Property InteractionObject As BlastManagementFormInteractionObject
        Get
            Return _interaction_object
        End Get
        Set(value As BlastManagementFormInteractionObject)
            _interaction_object = value
        End Set
    End Property

    ''' <summary>The item of a blast: clicked, it assigns the selected charges to that blast.</summary>
    Public Sub New(interactionObject As BlastManagementFormInteractionObject, blast As Blast)
        MyBase.New()
        _interaction_object = interactionObject
        _blast = blast
        Text = blast.Id
    End Sub

    ''' <summary>The item that assigns the selected charges to a new blast.</summary>
    Public Sub New(interactionObject As BlastManagementFormInteractionObject)
        MyBase.New()
        _interaction_object = interactionObject
        Text = My.Resources.UI_Strings.str_Create_New_Blast
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' Blast is Nothing only when the one-argument constructor was used or the setter cleared
        ' it, and that case takes the new-blast path.
        If Me.Blast IsNot Nothing Then
            Me.InteractionObject.AssignSelectedChargesToBlast(Me.Blast)
        Else
            Me.InteractionObject.AssignSelectedChargesToNewBlast()
        End If
    End Sub

End Class
