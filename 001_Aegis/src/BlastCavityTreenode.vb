' A project-tree node for a blast that offers a single menu action, adding it to the drawing. The
' action's image and enabled state both come from Can_Add_to_Drawing, which needs global settings
' that are present and not in read-only mode.
Imports UUBase

Public Class BlastCavityTreeNode
    Inherits ProjectTree.NodeClass.GenericProjectTreeNode(Of UUBase.Common.Core.Blast)
    Implements ProjectTree.NodeClass.ISupportsActions

    ''' <summary>
    ''' May be Nothing, and then the action is offered but disabled.
    ''' </summary>
    Private globals As GlobalSettings

    Public Shared ReadOnly ADD_TO_DRAWING_COMMAND As String = calmeZo.GlobalResources.Localizable.Controls.ProjectTree.ProjectTreeStrings.str_AddBreakWireframesToDrawning


    ''' <summary>The node of a blast whose cavity is worked out; its text is the blast's ID.</summary>
    Public Sub New(blast As UUBase.Common.Core.Blast, globalSettings As GlobalSettings)
        MyBase.New(String.Empty, blast, True)
        globals = globalSettings
    End Sub

    Public ReadOnly Property Actions As IEnumerable(Of ProjectTree.NodeClass.ISupportsActions.Action) Implements ProjectTree.NodeClass.ISupportsActions.Actions
        Get
            ' The localized string is passed as both the action's text and its command, so a
            ' handler must match on ADD_TO_DRAWING_COMMAND.
            Return {
                New ProjectTree.NodeClass.ISupportsActions.Action(ADD_TO_DRAWING_COMMAND, ADD_TO_DRAWING_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Can_Add_to_Drawing), Can_Add_to_Drawing, True) With {.GroupName = My.Resources.UI_Strings.str_Menu}
                  }
        End Get
    End Property


    Private ReadOnly Property Can_Add_to_Drawing As Boolean
        Get
            ' Missing settings count the same as read-only mode.
            Return globals IsNot Nothing AndAlso globals.ReadOnlyMode = False
        End Get
    End Property


End Class
