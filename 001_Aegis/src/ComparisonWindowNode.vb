' Shows a Comparison as a tree node whose single action adds break meshes to wireframes. That
' action is enabled only when GlobalSettings exists and ReadOnlyMode is off. AllowDelete and
' AllowRename both return False, yet calling Delete still removes the comparison from its
' project's Comparisons list.
Option Explicit On

Imports ProjectTree.NodeClass
Public Class ComparisonWindowNode
   
    Inherits ComparisonProjectTreeNode
    Implements IRenameable
    Implements IDeleteable
    Implements ISupportsActions

    Private _comparison As Comparison
    Private _globalSettings As GlobalSettings
    ''' <summary>
    ''' The command label comes from localized resources and serves as both the action's name and
    ''' its text.
    ''' </summary>
    Public Shared ReadOnly ADD_TO_DRAWING_COMMAND As String = My.Resources.UI_Strings.str_Add_Break_Meshes_to_Wireframes

    Public ReadOnly Property Comparison As Comparison
        Get
            Return _comparison
        End Get
    End Property

    Public Sub Delete() Implements IDeleteable.Delete
        Delete(True)
    End Sub

    Public Sub Delete(confirm_delete As Boolean) Implements IDeleteable.Delete
        ' confirm_delete is ignored and the removal happens immediately.
        _comparison.Project.Comparisons.Remove(_comparison)
    End Sub

    Public Property Id As String Implements IRenameable.Id
        Get
            Return _comparison.ID
        End Get
        Set(value As String)
            _comparison.ID = value
            ' Update refreshes the label, because Text shows the ID.
            Update()
        End Set
    End Property

    Private Function AllowSaveComparison() As Boolean
        ' Missing settings count as read-only.
        Return _globalSettings IsNot Nothing AndAlso Not _globalSettings.ReadOnlyMode
    End Function

    Public ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Text As System.String
        Get
            Return Me._comparison.ID
        End Get
    End Property

    Public ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
        Get
            ' Always False, so the tree offers no delete here.
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of ProjectTree.NodeClass.ISupportsActions.Action) Implements ProjectTree.NodeClass.ISupportsActions.Actions
        Get
            ' The menu image and the enabled flag both follow AllowSaveComparison, so in read-only
            ' mode the action is still listed but disabled.
            Return New ISupportsActions.Action() {
            New ISupportsActions.Action(ADD_TO_DRAWING_COMMAND,
                ADD_TO_DRAWING_COMMAND, False, BitmapExtensions.getMenuImage(Nothing, AllowSaveComparison),
                AllowSaveComparison, True) With {.GroupName = ""}}
        End Get
    End Property

End Class
