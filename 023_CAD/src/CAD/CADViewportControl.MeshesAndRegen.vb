' Keeps the Eyeshot viewport in step with the control's CAD objects. Before each draw, entities
' queued in _invalidatedEntities are swapped for freshly built display entities, and any pending
' regen runs once. Assigning CADMeshes moves event handlers from the old collection to the new one
' and adds each mesh's entities. When section view or the working-plane lock is on, mesh
' cross-sections are gathered into _linearPaths and drawn through one shared block reference.
Option Strict On
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports UUBase.Common.DataStructures
Imports System.ComponentModel
Imports UUBase.Common.Math.Units

Namespace UU_CAD
Partial Public Class CADViewportControl
	Inherits UserControl
	Implements INotifyPropertyChanged, IBaseOrTargetUnit

#Region " Fields "

#End Region

#Region "Eyeshot regen "

	Private Sub RegenerateEntities(sender As Object, e As EventArgs) Handles CADViewport.AboutToDraw

		' Each queued entity's old block reference is removed and disposed before its rebuilt
		' entity is added, so it is never shown twice; the section is reapplied to match the
		' current view.
		If _invalidatedEntities.Count > 0 Then

			For Each entity As CADEntity In _invalidatedEntities
				If entity.Invalidated Then
					CADViewport.Entities.Remove(entity.BlockReference)
					entity.disposeDevDeptEntity(CADViewport)

					CADViewport.Entities.Add(entity.devDeptEntity(CADViewport))

					If GetSectionViewEnabled() Then
						entity.ApplySection(CADViewport)
					End If

					' Clearing the flag means a later pass skips this entity until it is
					' invalidated again.
					entity.Invalidated = False
				End If
			Next
			' Queued entities whose flag was already false are dropped here too, without being
			' rebuilt.
			_invalidatedEntities.Clear()
		End If

		' Any number of regen requests made since the last draw lead to one regen and one
		' bounding-box update.
		If _regenPending Then
			CADViewport.Entities.Regen()
			CADViewport.Entities.UpdateBoundingBox()
			_regenPending = False
		End If
	End Sub

	Public Event SelectionChanged As SelectionChangedEventHandler

	Public Shadows Event MouseMove As MouseMoveEventHandler

	Public Event WorkingPlaneLockStateChanged As WorkingPlaneLockStateChangedEventHandler

	Public Event CancelContextMenuItemSelected As CancelContextMenuItemSelectedEventHandler

	Public Shadows Event HandleCreated As HandleCreatedEventHandler

#End Region

#Region "CADMeshes"

	''' <summary>
	''' The <see cref="CADMesh"/>es shown in the viewport.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
		Get
			Return _meshes
		End Get
		Set(value As ObservableCollectionWithElementPropertyChanged(Of CADMesh))
			' Assigning the same instance again does nothing, so no entities are removed or added
			' twice.
			If value IsNot _meshes Then
				If _meshes IsNot Nothing Then
					For Each mesh As CADMesh In _meshes
						CADViewport.Entities.Remove(mesh.BlockReference)
						mesh.disposeDevDeptEntity(CADViewport)
					Next
					' Handlers come off the old collection so its later changes no longer reach
					' this viewport.
					RemoveHandler _meshes.CollectionChanged, AddressOf OnMeshesCollectionChanged
					RemoveHandler _meshes.ElementPropertyChanged, AddressOf OnMeshElementPropertyChanged
					RemoveHandler _meshes.NotifyCollectionAboutToBeReset, AddressOf OnMeshesReset
				End If

				_meshes = value

				If _meshes IsNot Nothing Then
					AddHandler _meshes.CollectionChanged, AddressOf OnMeshesCollectionChanged
					AddHandler _meshes.ElementPropertyChanged, AddressOf OnMeshElementPropertyChanged
					AddHandler _meshes.NotifyCollectionAboutToBeReset, AddressOf OnMeshesReset

					For Each mesh As CADMesh In _meshes
						AddMeshEntities(mesh)
					Next
					' The view is fitted only after every mesh in a non-null collection has been
					' added.
					ZoomFit()
				End If
			End If
		End Set
	End Property

	Private Sub AddMeshEntities(newMesh As CADMesh)

		If newMesh Is Nothing Then
			Return
		End If

		' With the plane locked but section view off, the mesh gets both its section paths and its
		' full entity.
		If GetSectionViewEnabled() OrElse _workingPlaneLocked Then
			For Each p As LinearPath In newMesh.section(CADViewport.workingPlane)
				_linearPaths.Add(p)
			Next
			RebuildBlockReference()
		End If

		If Not GetSectionViewEnabled() Then
			If CADViewport?.Entities IsNot Nothing Then
				CADViewport.Entities.Add(newMesh.devDeptEntity(CADViewport))
			End If

			If Not newMesh.Visible Then
				newMesh.Visible = True
				newMesh.Visible = False
			End If
		End If
	End Sub

#End Region

#Region "section"

	''' <summary>
	''' Rebuilds <see cref="_block"/> and <see cref="_blockReference"/> from <see cref="_linearPaths"/>.
	''' </summary>
	Private Sub RebuildBlockReference()

		' With no paths, the method returns and any existing block and reference stay as they
		' were.
		If _linearPaths Is Nothing OrElse _linearPaths.Count = 0 Then
			Return
		End If

		If _blockName IsNot Nothing Then
			CADViewport.Blocks.Remove(_blockName)
		End If

		If _blockReference IsNot Nothing Then
			CADViewport.Entities.Remove(_blockReference)
		End If

		_block = New Block(_blockName)

		For Each p As LinearPath In _linearPaths
			_block.Entities.Add(CType(p.Clone(), Entity))
		Next

		CADViewport.Blocks.Add(_block)

		_blockReference = New BlockReference(New Transformation(1), _blockName)
		_blockReference.Visible = True
		_blockReference.Selectable = False

		CADViewport.Entities.Add(_blockReference)

		If _blockReference IsNot Nothing AndAlso _blockReference.BoxMax IsNot Nothing AndAlso _blockReference.BoxMin IsNot Nothing Then
			' Entities are shifted by minus the box centre and the reference by plus it, so the
			' geometry stays where it was but the reference's origin sits at the centre. For a box
			' from (0,0,0) to (10,4,2), the centre is (5,2,1).
			Dim centerPoint As Point3D = (_blockReference.BoxMin + _blockReference.BoxMax) / 2

			If centerPoint IsNot Nothing Then

				For Each visibleSection As Entity In _block.Entities
					visibleSection.Translate(-centerPoint.X, -centerPoint.Y, -centerPoint.Z)
				Next

				_blockReference.Translate(centerPoint.X, centerPoint.Y, centerPoint.Z)

				CADViewport.Entities.Regen()
			End If
		End If
	End Sub

#End Region

End Class
End Namespace
