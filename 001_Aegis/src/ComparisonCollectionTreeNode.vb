' Collection node for comparison meshes that offers one action, adding break meshes to wireframes.
' The action's enabled state and menu image are recomputed from the global settings each time
' Actions is read.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports ProjectTree.NodeClass

Public Class ComparisonCollectionTreeNode
    Inherits CollectionTreeNode
    Implements ISupportsActions

    Public Shared ReadOnly ADD_TO_DRAWING_COMMAND As String = My.Resources.UI_Strings.str_Add_Break_Mesh_to_Wireframes

    Private m_globalsettings As GlobalSettings

    ''' <summary>A named group of comparison meshes; read-only mode of the settings disables its action.</summary>
    Public Sub New(name As String, globalSettings As GlobalSettings)
        MyBase.New(name)
        m_globalsettings = globalSettings
    End Sub

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' Missing settings count as read-only, so the action is shown disabled with the
            ' disabled menu image instead of failing.
            Dim read_only As Boolean = m_globalsettings Is Nothing OrElse m_globalsettings.ReadOnlyMode
            Return {
                New ISupportsActions.Action(ADD_TO_DRAWING_COMMAND, ADD_TO_DRAWING_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Not read_only), Not read_only, True) With {.GroupName = ""}}
        End Get
    End Property
End Class
