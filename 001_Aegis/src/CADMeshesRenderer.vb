' Draws a collection of CAD meshes as slices, optionally with hull overlays that all share one
' screen element. SetupItems builds two cached item collections, one with only slices and one with
' slices plus overlays, and ShowHull decides which of them fills Items. A dictionary maps each
' mesh to its overlay so that removals and property changes can find it. Handlers on the mesh
' collection keep the caches, Items and the screen element's mesh list in step as meshes are
' added, removed or change their properties.
Imports System.Collections.Specialized
Imports System.Drawing
Imports Aegis.Rendering
Imports UU_CAD
Imports UUBase.Common.DataStructures

Public Class CADMeshesRenderer
    Inherits SceneItem

    Private _CADMeshes As ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh)
    Public Property CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        Get
            Return _CADMeshes
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADMesh))
            ' Only a different collection triggers rewiring, and the handlers are detached from
            ' the old collection before the field is replaced, so the old collection stops driving
            ' this renderer.
            If _CADMeshes IsNot value Then
                If _CADMeshes IsNot Nothing Then
                    RemoveHandler _CADMeshes.CollectionChanged, AddressOf OnMeshesChanged
                End If

                If _CADMeshes IsNot Nothing Then
                    RemoveHandler _CADMeshes.ElementPropertyChanged, AddressOf OnCADMeshElementPropertyChanged
                End If

                _CADMeshes = value

                ' The screen element gets a copied list, not the collection itself. Meshes added
                ' or removed later reach it through OnMeshesChanged.
                MeshHullScreenElement.Meshes = value.ToList

                If _CADMeshes IsNot Nothing Then
                    AddHandler _CADMeshes.CollectionChanged, AddressOf OnMeshesChanged
                End If

                If _CADMeshes IsNot Nothing Then
                    AddHandler _CADMeshes.ElementPropertyChanged, AddressOf OnCADMeshElementPropertyChanged
                End If

            End If
        End Set
    End Property

    Private _ShowHull As Boolean
    Public Property ShowHull As Boolean
        Get
            Return _ShowHull
        End Get
        Set(value As Boolean)
            ' The comparison means that setting the same value neither clears and refills Items
            ' nor raises a change notification.
            If value <> ShowHull Then
                _ShowHull = value
                Items.Clear()
                ' Items is refilled from the cached collection, so after a toggle it follows the
                ' cached order: with meshes A and B and the hull shown, that order is sliceA,
                ' overlayA, sliceB, overlayB.
                Items.AddRange(If(ShowHull, _items_hull, _items_no_hull))
                OnPropertyChanged(NameOf(ShowHull))
            End If
        End Set
    End Property

    Private Const PROP_SHOWHULL As String = "ShowHull"

    Private _meshHullScreenElement As MeshHullScreenElement

    Public Property MeshHullScreenElement As MeshHullScreenElement
        Get
            If _meshHullScreenElement Is Nothing Then
                ' The element is created lazily on first access, from the current ShowHull value
                ' and a copied list of the current meshes. Every overlay that AddMeshItems builds
                ' is given this one instance.
                _meshHullScreenElement = New MeshHullScreenElement(_ShowHull) With {.Meshes = CADMeshes.ToList}
            End If
            Return _meshHullScreenElement
        End Get
        Set(value As MeshHullScreenElement)
            If value IsNot _meshHullScreenElement Then
                _meshHullScreenElement = value
            End If
        End Set
    End Property

    Private _items_hull As SceneItemCollection
    Private _items_no_hull As SceneItemCollection
    Private _overlays As New Dictionary(Of CADMesh, MeshHullOverlay)

    Protected Overrides Sub SetupItems()
        ' Both caches and the overlay map are rebuilt from scratch from the current meshes. Items
        ' is then filled from whichever cache matches ShowHull.
        Items.Clear()

        _items_no_hull = New SceneItemCollection
        _items_hull = New SceneItemCollection
        _overlays.Clear()

        For Each cADMesh As UU_CAD.CADMesh In CADMeshes
            AddMeshItems(cADMesh)
        Next
        Items.AddRange(If(ShowHull, _items_hull, _items_no_hull))
    End Sub

    ''' <summary>Makes the mesh's slice, in both cached collections, and its hull overlay; returns the slice.</summary>
    Private Function AddMeshItems(cADMesh As CADMesh) As MeshSlice
        ' The same slice object goes into both caches, so toggling ShowHull creates no new slices,
        ' and a change made to a slice shows in either view.
        Dim meshSlice As New MeshSlice(cADMesh)
        meshSlice.DisplayStyle.OutlineColor = cADMesh.Color
        meshSlice.Show = cADMesh.Visible
        _items_no_hull.Add(meshSlice)
        _items_hull.Add(meshSlice)

        ' The overlay goes only into the hull cache. Keying it by mesh lets the removal and
        ' property handlers find it, and if the same mesh is added twice, the map keeps only the
        ' later overlay.
        Dim meshOverlay As New MeshHullOverlay(cADMesh)
        meshOverlay.DisplayStyle.OutlineColor = cADMesh.Color
        meshOverlay.Show = cADMesh.Visible
        meshOverlay.ScreenElement = MeshHullScreenElement
        _items_hull.Add(meshOverlay)
        _overlays(cADMesh) = meshOverlay
        Return meshSlice
    End Function


    Private Sub OnMeshesChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        ' The overlays find their hulls by mesh, so the screen element follows the collection.
        MeshHullScreenElement.Meshes = _CADMeshes.ToList
        ' Before SetupItems has run there are no cached collections; it reads the meshes itself.
        If _items_hull Is Nothing Then Exit Sub

        If e.NewItems IsNot Nothing AndAlso e.NewItems.Count > 0 Then
            For Each obj In e.NewItems
                Dim cADMesh As CADMesh = TryCast(obj, CADMesh)
                If cADMesh IsNot Nothing Then

                    ' New items are appended directly to Items. The overlay is added there only
                    ' while the hull is shown, which matches what the active cache received.
                    Items.Add(AddMeshItems(cADMesh))
                    If ShowHull Then Items.Add(_overlays(cADMesh))

                End If
            Next
        End If

        If e.OldItems IsNot Nothing AndAlso e.OldItems.Count > 0 Then
            ' Matching slices are gathered first and removed in a second pass, so Items is not
            ' changed while it is being walked. Slices are matched to removed meshes by reference.
            Dim dereferencedItems As New List(Of MeshSlice)
            For Each item In e.OldItems
                For Each loadedItem In Items
                    Dim mesh = TryCast(loadedItem, MeshSlice)
                    If mesh IsNot Nothing AndAlso mesh.Mesh Is item Then
                        dereferencedItems.Add(mesh)
                    End If
                Next
            Next

            For Each mesh As MeshSlice In dereferencedItems
                Items.Remove(mesh)
                _items_no_hull.Remove(mesh)
                _items_hull.Remove(mesh)
            Next

            ' Overlays are found through the map rather than by scanning Items, because while the
            ' hull is hidden they are absent from Items but still sit in the hull cache.
            For Each item In e.OldItems
                Dim overlay As MeshHullOverlay = Nothing
                Dim oldMesh As CADMesh = TryCast(item, CADMesh)
                If oldMesh IsNot Nothing AndAlso _overlays.TryGetValue(oldMesh, overlay) Then
                    Items.Remove(overlay)
                    _items_hull.Remove(overlay)
                    _overlays.Remove(oldMesh)
                End If
            Next
        End If
    End Sub

    Private Sub OnCADMeshElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADMesh).ElementPropertyChangedEventArgs)

        ' Only slices currently in Items are scanned, but since both caches share the same slice
        ' objects, the update reaches both views.
        For Each item As SceneItem In Items
            If TypeOf (item) Is MeshSlice Then
                Dim meshSlice As MeshSlice = CType(item, MeshSlice)
                If meshSlice.Mesh Is e.Element Then
                    meshSlice.Show = e.Element.Visible
                    ' Transparency changes only the alpha of the existing outline colour and keeps
                    ' its RGB. For example, a red outline (255,0,0) gets alpha 50 when the mesh is
                    ' transparent and alpha 255 otherwise.
                    meshSlice.DisplayStyle.OutlineColor = If(e.Element.IsTransparent, Color.FromArgb(50, meshSlice.DisplayStyle.OutlineColor), Color.FromArgb(255, meshSlice.DisplayStyle.OutlineColor))
                End If
            End If
        Next

        Dim elementOverlay As MeshHullOverlay = Nothing
        ' The overlay is updated through the map, so its visibility stays current even while the
        ' hull is hidden. Only its visibility follows the mesh here; its colour is not touched.
        If _overlays.TryGetValue(e.Element, elementOverlay) Then
            elementOverlay.Show = e.Element.Visible
        End If

        OnSceneItemInvalidated()

    End Sub

End Class
