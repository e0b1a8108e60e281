' Keeps the meshes shown in a CAD viewport, along with the current scenario, ring selection and
' highlighted ring, and reports each change through events and INotifyPropertyChanged. Project and
' generated mesh lists are merged into one observable CADMeshes collection, which is rebuilt
' whenever either list reference is replaced. The show and hide helpers toggle Visible on entries
' of that collection. Every setter compares by reference, so it notifies only when a different
' object is assigned.
Imports UU_CAD
Imports UUBase.Common.DataStructures
Public Class BMECADViewportController
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' ToList gives a fresh list, so the ProjectMeshes setter always sees a new reference and
    ''' builds CADMeshes before Scenario is set. GeneratedMeshes starts as Nothing, and a Nothing
    ''' scenario raises no event.
    ''' </summary>
    Sub New(project_meshes As IEnumerable(Of AegisMesh), scenario As Scenario)
        Me.ProjectMeshes = project_meshes.ToList
        Me.Scenario = scenario
    End Sub

    Public Const PI_STOPES = "Scenario"
    Private _Scenario As Scenario

    Public Event ScenarioChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Property Scenario As Scenario
        Get
            Return _Scenario
        End Get
        Set(value As Scenario)
            ' The comparison is by reference, so assigning the same object again raises neither
            ' ScenarioChanged nor PropertyChanged.
            If Not value Is _Scenario Then
                _Scenario = value
                RaiseEvent ScenarioChanged(Me, New EventArgs())
                OnPropertyChanged(PI_STOPES)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole collection rather than editing it, so the CADMeshes change notification
    ''' fires and bound views pick up the new instance.
    ''' </summary>
    Public Sub RebuildCADMeshes()
        CADMeshes = New ObservableCollectionWithElementPropertyChanged(Of CADMesh)(Me.AllMeshes)
    End Sub

    Public Sub ShowProjectMeshes()
        ShowHideMeshes(ProjectMeshes)
    End Sub

    Public Sub ShowGeneratedMeshes()
        ShowHideMeshes(GeneratedMeshes)
    End Sub

    Public Sub HideProjectMeshes()
        ShowHideMeshes(ProjectMeshes, False)
    End Sub

    Public Sub HideGeneratedMeshes()
        ShowHideMeshes(GeneratedMeshes, False)
    End Sub

    Sub ShowAllMeshes()
        For Each mesh In Me.CADMeshes
            mesh.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Only meshes present in both CADMeshes and the given list are changed, with a match found
    ''' through Contains. A Nothing list, such as GeneratedMeshes before it is assigned, does
    ''' nothing.
    ''' </summary>
    Private Sub ShowHideMeshes(meshes As IEnumerable(Of CADMesh), Optional show As Boolean = True)
        If Not meshes Is Nothing Then
            For Each mesh In Me.CADMeshes
                If meshes.Contains(mesh) Then
                    mesh.Visible = show
                End If
            Next
        End If
    End Sub

#Region "PROPERTY CHANGE HANDLER"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
    Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub
#End Region

#Region "CADMesh"

    Public Const PI_CAD_MESHES = "CADMeshes"
    Private _CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
    Public Property CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        Get
            Return _CADMeshes
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADMesh))
            If Not value Is _CADMeshes Then
                _CADMeshes = value
                OnPropertyChanged(PI_CAD_MESHES)
            End If
        End Set
    End Property

    Public Const PI_PROJECT_MESHES = "ProjectMeshes"
    Private _ProjectMeshes As List(Of AegisMesh)
    Public Property ProjectMeshes As List(Of AegisMesh)
        Get
            Return _ProjectMeshes
        End Get
        Set(value As List(Of AegisMesh))
            ' Adding to or removing from the existing list keeps the same reference, so CADMeshes
            ' is not rebuilt. Assign a new list to refresh the viewport.
            If Not value Is _ProjectMeshes Then
                _ProjectMeshes = value
                Me.RebuildCADMeshes()
                OnPropertyChanged(PI_PROJECT_MESHES)
            End If
        End Set
    End Property

    Public Const PI_GENERATED_MESHES = "GeneratedMeshes"
    Private _GeneratedMeshes As List(Of AegisMesh)
    Public Property GeneratedMeshes As List(Of AegisMesh)
        Get
            Return _GeneratedMeshes
        End Get
        Set(value As List(Of AegisMesh))
            If Not value Is _GeneratedMeshes Then
                _GeneratedMeshes = value
                ' The rebuild runs before this notification, so listeners see CADMeshes change
                ' first.
                Me.RebuildCADMeshes()
                OnPropertyChanged(PI_GENERATED_MESHES)
            End If
        End Set
    End Property

    Public ReadOnly Property AllMeshes As List(Of AegisMesh)
        Get
            ' Builds a new list on each call, with project meshes first and generated meshes after
            ' them, and duplicates kept. For example, 3 project meshes and 2 generated meshes give
            ' 5 entries. A list that is Nothing is skipped.
            Dim result As New List(Of AegisMesh)
            If Me.ProjectMeshes IsNot Nothing Then result.AddRange(Me.ProjectMeshes)
            If Me.GeneratedMeshes IsNot Nothing Then result.AddRange(Me.GeneratedMeshes)
            Return result
        End Get
    End Property

#End Region

#Region "Selection and Highlighting"
    Public Const PI_SELECTEDRINGS = "SelectedRings"
    Private _SelectedRings As List(Of RingEntity)

    Public Event RingsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _SelectedRings
        End Get
        Set(value As List(Of RingEntity))
            ' RingsChanged is raised only when a different list is assigned. Editing the current
            ' list in place raises nothing.
            If Not value Is _SelectedRings Then
                _SelectedRings = value
                RaiseEvent RingsChanged(Me, New EventArgs())
                OnPropertyChanged(PI_SELECTEDRINGS)
            End If
        End Set
    End Property

    Public Const PI_HIGHLIGHTED_RING = "HighlightedRing"
    Private _highlightedRing As RingEntity

    Public Class HighlightedRingChangedEventArgs
        Inherits EventArgs

        Public Property PreviousRing As RingEntity
        Public Property NewRing As RingEntity
    End Class

    Public Event HighlightedRingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Property HighlightedRingEntity As RingEntity
        Get
            Return _highlightedRing
        End Get
        Set(value As RingEntity)
            If Not value Is _highlightedRing Then
                _highlightedRing = value
                ' Handlers receive a plain EventArgs, so they must read HighlightedRingEntity to
                ' get the new ring.
                RaiseEvent HighlightedRingChanged(Me, New EventArgs())
                OnPropertyChanged(PI_HIGHLIGHTED_RING)
            End If
        End Set
    End Property
#End Region

End Class
