' Tree node that heads the project's planes under a localized title and offers a single Clear All
' context action. Its menu image and enabled state are computed each time the actions are read,
' from the settings passed to the constructor.
Imports ProjectTree.NodeClass

Public Class PlaneCollectionNode
    Inherits CollectionTreeNode
    Implements ISupportsActions

    Private _globalSettings As GlobalSettings

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(My.Resources.UI_Strings.str_Planes)
        _globalSettings = globalSettings
    End Sub

    Public Shared ReadOnly CLEAR_ALL_COMMAND As String = My.Resources.UI_Strings.str_Clear_All

    Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' A missing settings object counts as disabled, so the action is enabled only when
            ' settings exist and read-only mode is off.
            Dim iEnabled As Boolean = _globalSettings IsNot Nothing AndAlso Not _globalSettings.ReadOnlyMode

            Return New ISupportsActions.Action() {
                New ISupportsActions.Action(CLEAR_ALL_COMMAND, CLEAR_ALL_COMMAND, False, BitmapExtensions.GetMenuImage(My.Resources.delete_16x16, iEnabled), iEnabled, False)
            }
        End Get
    End Property

End Class
