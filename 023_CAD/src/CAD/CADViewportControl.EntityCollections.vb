' Keeps the viewport's entity list in step with observable collections of CAD meshes, linear
' paths, planes and general entities. Each collection property setter first clears the old
' collection: it takes each item's block reference out of the viewport, disposes its devDept
' entity and unhooks the handlers. It then hooks the new collection, adds an entity for each of
' its items and zooms to fit. The collection-changed handlers repeat those removals and additions
' item by item, and the reset handlers strip every current item while the collection still holds
' them. Element-property handlers set _regenPending for visibility changes, and every handler ends
' by invalidating the viewport so it repaints.
Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units

Namespace UU_CAD
Partial Public Class CADViewportControl
    Inherits UserControl
    Implements INotifyPropertyChanged, IBaseOrTargetUnit

#Region "Meshes"

    ''' <summary>
    ''' Removals run before additions, so a replace event first takes out the old mesh and then adds
    ''' the new one. A mesh's section outlines are removed while the mesh is still whole, before its
    ''' devDept entity is disposed.
    ''' </summary>
    Private Sub OnMeshesCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            For Each mesh As CADMesh In e.OldItems
                CADViewport.Entities.Remove(mesh.BlockReference)
                RemoveSectionOutlines(mesh)
                mesh.disposeDevDeptEntity(CADViewport)
            Next
        End If

        If e.NewItems IsNot Nothing Then
            For Each mesh As CADMesh In e.NewItems
                AddMeshEntities(mesh)
            Next
            ' Zooms only when the added meshes are the whole collection and no paths exist, which
            ' is the first fill. For example, adding 3 meshes to an empty collection gives 3 = 3
            ' with 0 paths, so it zooms. Adding a fourth later gives 1 ≠ 4, so the view stays
            ' where it is.
            If e.NewItems.Count = _meshes.Count And _cadLinearPaths.Count = 0 Then
                ZoomFit()
            End If
        End If

        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Every property change causes a repaint. Only the property names listed in the cases also set
    ''' _regenPending.
    ''' </summary>
    Private Sub OnMeshElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADMesh).ElementPropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "VisibleOnCanvasChangedNotifiesSnapys"
                _regenPending = True
            Case NameOf(CADMesh.Visible)
                ' Only hiding a mesh sets _regenPending. Showing one again needs nothing more than
                ' the repaint below.
                If Not e.Element.Visible Then _regenPending = True
            Case "Rotation"
        End Select
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs on NotifyCollectionAboutToBeReset, before the collection is emptied. A Reset change
    ''' event carries no OldItems, so without this step the meshes would stay in the viewport.
    ''' </summary>
    Private Sub OnMeshesReset(sender As Object, e As EventArgs)
        For Each mesh As CADMesh In _meshes
            CADViewport.Entities.Remove(mesh.BlockReference)
            RemoveSectionOutlines(mesh)
            mesh.disposeDevDeptEntity(CADViewport)
        Next
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' While the section view or the locked working plane shows outlines, takes the mesh's
    ''' outlines out of the tracking list and their clones out of _block.
    ''' </summary>
    Private Sub RemoveSectionOutlines(mesh As CADMesh)
        If GetSectionViewEnabled() Or _workingPlaneLocked Then
            ' Walks backwards so that RemoveAt(i) only shifts entries that have already been
            ' visited.
            For i As Integer = _linearPaths.Count - 1 To 0 Step -1
                Dim outline As LinearPath = _linearPaths(i)
                ' The type test comes before the CType, so outlines whose EntityData is something
                ' else are skipped rather than causing an invalid cast.
                If TypeOf (outline.EntityData) Is CADMesh AndAlso CType(outline.EntityData, CADMesh) Is mesh Then
                    ' The outline's clone (found by its mesh) is taken out of _block and the
                    ' outline out of the tracking list together, so the two stay in step.
                    _block.Entities.Remove(_block.Entities.FirstOrDefault(Function(c) c.EntityData Is mesh))
                    _linearPaths.RemoveAt(i)
                End If
            Next
        End If
    End Sub
#End Region

#Region "CADPaths"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CADPaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        Get
            Return _cadLinearPaths
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath))
            ' Assigning the collection that is already set does nothing, so its entities are not
            ' removed and re-added and its handlers are not hooked twice.
            If _cadLinearPaths Is value Then Exit Property
            ' The old paths leave the viewport before their handlers are unhooked. Setting Nothing
            ' therefore just empties the viewport of paths.
            If _cadLinearPaths IsNot Nothing Then
                For Each Entity In _cadLinearPaths
                    CADViewport.Entities.Remove(Entity.BlockReference)
                    Entity.disposeDevDeptEntity(CADViewport)
                Next
                RemoveHandler _cadLinearPaths.CollectionChanged, AddressOf OnPathsCollectionChanged
                RemoveHandler _cadLinearPaths.NotifyCollectionAboutToBeReset, AddressOf OnPathsReset
                RemoveHandler _cadLinearPaths.ElementPropertyChanged, AddressOf OnPathElementPropertyChanged
            End If
            _cadLinearPaths = value
            If _cadLinearPaths IsNot Nothing Then
                AddHandler _cadLinearPaths.CollectionChanged, AddressOf OnPathsCollectionChanged
                AddHandler _cadLinearPaths.NotifyCollectionAboutToBeReset, AddressOf OnPathsReset
                AddHandler _cadLinearPaths.ElementPropertyChanged, AddressOf OnPathElementPropertyChanged

                ' Items already in the new collection raise no CollectionChanged event, so they
                ' are added here. There is one ZoomFit after all of them have been added.
                For Each Entity In _cadLinearPaths
                    CADViewport.Entities.Add(Entity.devDeptEntity(CADViewport))
                Next
                ZoomFit()
            End If
        End Set
    End Property

    Private Sub OnPathsCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            For Each Entity As CADLinearPath In e.OldItems
                CADViewport.Entities.Remove(Entity.BlockReference)
                Entity.disposeDevDeptEntity(CADViewport)
            Next
        End If
        If e.NewItems IsNot Nothing Then
            For Each Entity As CADLinearPath In e.NewItems
                CADViewport.Entities.Add(Entity.devDeptEntity(CADViewport))
            Next
            ' This is the same first-fill rule as for meshes, but seen from the paths side.
            ' Example: 2 paths added to an empty collection with 0 meshes gives 2 = 2, so it
            ' zooms. Planes are not counted.
            If e.NewItems.Count = _cadLinearPaths.Count And _meshes.Count = 0 Then
                ZoomFit()
            End If
        End If

        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' CADPaths returns _cadLinearPaths, so this strips the items that are about to be cleared. It
    ''' does so while they can still be enumerated.
    ''' </summary>
    Private Sub OnPathsReset(sender As Object, e As EventArgs)
        For Each Entity In CADPaths
            CADViewport.Entities.Remove(Entity.BlockReference)
            Entity.disposeDevDeptEntity(CADViewport)
        Next
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Only the visibility notice sets _regenPending. Every change, including "Rotation", still
    ''' triggers the repaint.
    ''' </summary>
    Private Sub OnPathElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath).ElementPropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "VisibleOnCanvasChangedNotifiesSnapys"
                _regenPending = True
            ' The name "Rotation" matches a path property of that name.
            Case "Rotation"
        End Select
        CADViewport.Invalidate()
    End Sub

#End Region

#Region "CADPlanes"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CADPlanes As ObservableCollectionWithElementPropertyChanged(Of CADPlane)
        Get
            Return _cadPlanes
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADPlane))
            ' Reassigning the current plane collection returns at once, which keeps its handlers
            ' from being hooked twice.
            If _cadPlanes Is value Then Exit Property

            ' Old planes are removed from the viewport and disposed before the handlers are
            ' unhooked and the field is replaced.
            If _cadPlanes IsNot Nothing Then
                For Each Entity In _cadPlanes
                    CADViewport.Entities.Remove(Entity.BlockReference)
                    Entity.disposeDevDeptEntity(CADViewport)
                Next
                RemoveHandler _cadPlanes.CollectionChanged, AddressOf OnPlanesCollectionChanged
                RemoveHandler _cadPlanes.NotifyCollectionAboutToBeReset, AddressOf OnPlanesReset
                RemoveHandler _cadPlanes.ElementPropertyChanged, AddressOf OnPlaneElementPropertyChanged
            End If
            _cadPlanes = value
            If _cadPlanes IsNot Nothing Then
                AddHandler _cadPlanes.CollectionChanged, AddressOf OnPlanesCollectionChanged
                AddHandler _cadPlanes.NotifyCollectionAboutToBeReset, AddressOf OnPlanesReset
                AddHandler _cadPlanes.ElementPropertyChanged, AddressOf OnPlaneElementPropertyChanged

                ' The new planes are added in one pass, followed by a single ZoomFit.
                For Each Entity In _cadPlanes
                    CADViewport.Entities.Add(Entity.devDeptEntity(CADViewport))
                Next
                ZoomFit()
            End If
        End Set
    End Property

    Private Sub OnPlanesCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            For Each Entity As CADPlane In e.OldItems
                CADViewport.Entities.Remove(Entity.BlockReference)
                Entity.disposeDevDeptEntity(CADViewport)
            Next
        End If
        If e.NewItems IsNot Nothing Then
            For Each Entity As CADPlane In e.NewItems
                CADViewport.Entities.Add(Entity.devDeptEntity(CADViewport))
            Next
            ' Zooms only when the added planes form the whole plane collection and there are no
            ' meshes. Paths are not counted. For example, 1 plane added to an empty collection
            ' gives 1 = 1.
            If e.NewItems.Count = _cadPlanes.Count And _meshes.Count = 0 Then
                ZoomFit()
            End If
        End If
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Called before the clear, while CADPlanes still holds the planes that must leave the
    ''' viewport.
    ''' </summary>
    Private Sub OnPlanesReset(sender As Object, e As EventArgs)
        For Each Entity In CADPlanes
            CADViewport.Entities.Remove(Entity.BlockReference)
            Entity.disposeDevDeptEntity(CADViewport)
        Next
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Planes react to the visibility notice alone. Any other property change only repaints.
    ''' </summary>
    Private Sub OnPlaneElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADPlane).ElementPropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "VisibleOnCanvasChangedNotifiesSnapys"
                _regenPending = True
        End Select
        CADViewport.Invalidate()
    End Sub
#End Region

#Region "CADEntites"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CADEntities As ObservableCollectionWithElementPropertyChanged(Of CADEntity)
        Get
            Return _cadEntityCollection
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADEntity))
            ' The same-instance guard stops the entities from being removed and re-added when the
            ' current collection is assigned again.
            If _cadEntityCollection Is value Then Exit Property
            ' The old entities leave the viewport and are disposed before their three handlers are
            ' unhooked.
            If _cadEntityCollection IsNot Nothing Then
                For Each Entity In _cadEntityCollection
                    CADViewport.Entities.Remove(Entity.BlockReference)
                    Entity.disposeDevDeptEntity(CADViewport)
                Next
                RemoveHandler _cadEntityCollection.CollectionChanged, AddressOf OnEntitiesChanged
                RemoveHandler _cadEntityCollection.NotifyCollectionAboutToBeReset, AddressOf OnEntitiesReset
                RemoveHandler _cadEntityCollection.ElementPropertyChanged, AddressOf OnEntityElementPropertyChanged
            End If

            _cadEntityCollection = value

            If _cadEntityCollection IsNot Nothing Then

                AddHandler _cadEntityCollection.CollectionChanged, AddressOf OnEntitiesChanged
                AddHandler _cadEntityCollection.NotifyCollectionAboutToBeReset, AddressOf OnEntitiesReset
                AddHandler _cadEntityCollection.ElementPropertyChanged, AddressOf OnEntityElementPropertyChanged

                ' Items already in the new collection are added here, because handlers only see
                ' later changes. The view is then zoomed to fit.
                For Each Entity In _cadEntityCollection
                    CADViewport.Entities.Add(Entity.devDeptEntity(CADViewport))
                Next
                ZoomFit()
            End If
        End Set
    End Property
#End Region

End Class

End Namespace
