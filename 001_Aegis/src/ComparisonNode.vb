' Shows a Comparison in the project tree and allows deletion only when the supplied GlobalSettings
' exists and is not read-only. It listens to the comparison's PropertyChanged and refreshes the
' node only when ID changes on a comparison attached to a project. Deleting removes the comparison
' from its project's Comparisons list and ignores confirm_delete.
Option Explicit On

Imports ProjectTree.NodeClass
Imports System

Public Class ComparisonNode
    Inherits ComparisonProjectTreeNode
    Implements IRenameable
    Implements IDeleteable

    Private _comparison As Comparison
    Private _globalSettings As GlobalSettings

    Public Sub New(comparison As Comparison, globalSettings As GlobalSettings)
        MyBase.New()
        _comparison = comparison
        _globalSettings = globalSettings
        ' The handler is attached only when a comparison is supplied.
        If _comparison IsNot Nothing Then AddHandler _comparison.PropertyChanged, AddressOf OnComparisonUpdated
    End Sub

    Public ReadOnly Property Comparison As Comparison
        Get
            Return _comparison
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _comparison
        End Get
    End Property

    Public Sub Delete() Implements IDeleteable.Delete
        Delete(True)

    End Sub

    Public Sub Delete(confirm_delete As Boolean) Implements IDeleteable.Delete
        ' No confirmation is shown. The comparison needs a Project whose Comparisons list contains
        ' it.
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

    Public ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Text As System.String
        Get
            Return _comparison.ID
        End Get
    End Property

    Public ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
        Get
            Return AllowDeleteComparison
        End Get
    End Property

    Private Function AllowDeleteComparison() As Boolean
        ' Missing settings count as read-only, so a Nothing GlobalSettings blocks deletion.
        Return _globalSettings IsNot Nothing AndAlso Not _globalSettings.ReadOnlyMode
    End Function

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public Sub OnComparisonUpdated(sender As Object, e As Global.System.ComponentModel.PropertyChangedEventArgs)

        Dim currentComparison As Comparison = Me.Comparison
        If currentComparison Is Nothing Then
            Exit Sub
        End If

        ' A comparison with no project is skipped without a refresh.
        Dim comparisonProject = currentComparison.Project
        If comparisonProject Is Nothing Then
            Exit Sub
        End If

        ' NameOf(Comparison.ID) yields "ID". Every other property change is ignored.
        If String.Equals(e.PropertyName, NameOf(Comparison.ID)) Then
            Update()
        End If

    End Sub
End Class
