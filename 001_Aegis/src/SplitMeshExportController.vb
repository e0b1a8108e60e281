' Coordinates a ring-selection controller, a mesh-splitting controller and a CAD viewport
' controller, and exposes their results for export. Ring selections flow from the selection
' controller into both the split controller and the viewport. Generated or cleared volumes flow
' from the split controller to the viewport and are then re-raised as this class's own events.
' SelectMesh starts generation or clearing, and GetExportMeshes turns the generated meshes into
' export copies. SplitMeshController must be assigned before SelectMesh is called.
Imports System.ComponentModel
Imports Aegis.Controller

Public Class SplitMeshExportController
    Implements INotifyPropertyChanged

#Region "Properties"


    ''' <summary>
    ''' Assign this only through SelectRingsController, so the RingsSelected handler stays attached
    ''' to exactly one instance.
    ''' </summary>
    Private WithEvents _selectRingsController As BMESelectRingsController
    Public Property SelectRingsController As BMESelectRingsController
        Get
            Return _selectRingsController
        End Get
        Set(value As BMESelectRingsController)
            ' This is a reference comparison. Assigning the same instance again does nothing,
            ' which avoids a second AddHandler that would make the handler run twice per
            ' selection.
            If value IsNot _selectRingsController Then
                If _selectRingsController IsNot Nothing Then
                    ' The old controller is detached before the swap, so its later selections no
                    ' longer reach this object.
                    RemoveHandler _selectRingsController.RingsSelected, AddressOf SelectRingsControllerOnRingsSelected
                End If
                _selectRingsController = value
                If _selectRingsController IsNot Nothing Then
                    AddHandler _selectRingsController.RingsSelected, AddressOf SelectRingsControllerOnRingsSelected
                End If
                OnPropertyChanged(NameOf(SelectRingsController))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Equals the name the setter raises through NameOf, so PropertyChanged listeners can compare
    ''' e.PropertyName against it.
    ''' </summary>
    Public Const PI_SELECT_RINGS_CONTROLLER As String = "SelectRingsController"

    Private WithEvents _splitMeshController As SplitMeshController
    Public Property SplitMeshController As SplitMeshController
        Get
            Return _splitMeshController
        End Get
        Set(value As SplitMeshController)
            ' Uses the same detach-then-attach order as SelectRingsController, applied to all six
            ' forwarded events.
            If value IsNot _splitMeshController Then
                If _splitMeshController IsNot Nothing Then
                    RemoveHandler _splitMeshController.VolumesGenerated, AddressOf SplitMeshControllerOnVolumesGenerated
                    RemoveHandler _splitMeshController.VolumesCleared, AddressOf SplitMeshControllerOnVolumesCleared
                    RemoveHandler _splitMeshController.VolumeGenerationStarted, AddressOf SplitMeshControllerOnVolumeGenerationStarted
                    RemoveHandler _splitMeshController.ProgressUpdated, AddressOf SplitMeshControllerOnProgressUpdated
                    RemoveHandler _splitMeshController.ProcessCanceled, AddressOf SplitMeshControllerOnProcessCanceled
                    RemoveHandler _splitMeshController.ProcessErrorOccurred, AddressOf SplitMeshControllerOnProcessErrorOccurred
                End If
                _splitMeshController = value
                If _splitMeshController IsNot Nothing Then
                    AddHandler _splitMeshController.VolumesGenerated, AddressOf SplitMeshControllerOnVolumesGenerated
                    AddHandler _splitMeshController.VolumesCleared, AddressOf SplitMeshControllerOnVolumesCleared
                    AddHandler _splitMeshController.VolumeGenerationStarted, AddressOf SplitMeshControllerOnVolumeGenerationStarted
                    AddHandler _splitMeshController.ProgressUpdated, AddressOf SplitMeshControllerOnProgressUpdated
                    AddHandler _splitMeshController.ProcessCanceled, AddressOf SplitMeshControllerOnProcessCanceled
                    AddHandler _splitMeshController.ProcessErrorOccurred, AddressOf SplitMeshControllerOnProcessErrorOccurred
                End If
                OnPropertyChanged(NameOf(SplitMeshController))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is "SplitMeshController", matching the name raised by that property's setter.
    ''' </summary>
    Public Const PI_VOLUME_GENERATION_CONTROLLER As String = "SplitMeshController"

    Private _viewportController As BMECADViewportController
    Public Property ViewportController As BMECADViewportController
        Get
            Return _viewportController
        End Get
        Set(value As BMECADViewportController)
            ' No events are subscribed on the viewport; this class only writes to it, so swapping
            ' it needs no handler bookkeeping.
            If value IsNot _viewportController Then
                _viewportController = value
                OnPropertyChanged(NameOf(ViewportController))
            End If
        End Set
    End Property

    Public Const PI_VIEWPORT_CONTROLLER As String = "ViewportController"


    ''' <summary>
    ''' Requires SplitMeshController to be set, because the field is used directly and Nothing would
    ''' throw. Passing Nothing clears the generated meshes, and any mesh starts generation. Results
    ''' come back through the VolumesGenerated and VolumesCleared handlers below.
    ''' </summary>
    Public Sub SelectMesh(mesh As AegisMesh)
        _splitMeshController.MeshToSplit = mesh
        ' Tests the value the controller holds after the assignment, not the parameter itself.
        If _splitMeshController.MeshToSplit Is Nothing Then
            _splitMeshController.ClearGeneratedMeshes()
        Else
            _splitMeshController.GenerateMeshes()
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no split controller or no generated list. An empty generated
    ''' list gives an empty AegisMeshList, not Nothing.
    ''' </summary>
    Public Function GetExportMeshes() As AegisMeshList
        If SplitMeshController IsNot Nothing AndAlso SplitMeshController.GeneratedMeshes IsNot Nothing Then
            Dim result As New AegisMeshList
            For Each generatedMesh As AegisMesh In _splitMeshController.GeneratedMeshes
                ' Each entry is built with the AegisMesh constructor that takes a mesh, and that
                ' new object is relabelled rather than the generated one.
                Dim mesh As New AegisMesh(generatedMesh)
                ' Uses the group name current at the time of the call, and the type is forced to
                ' Unspecified.
                mesh.GroupName = _groupName
                mesh.Type = AegisMesh.MeshType.Unspecified
                result.Add(mesh)
            Next
            Return result
        Else
            Return Nothing
        End If
    End Function

    Public Property CloneScenario As Scenario

    Private _meshes As List(Of AegisMesh)
    Public Property Meshes As List(Of AegisMesh)
        Get
            Return _meshes
        End Get
        Set(value As List(Of AegisMesh))
            If value IsNot _meshes Then
                _meshes = value
                OnPropertyChanged(NameOf(Meshes))
            End If
        End Set
    End Property
    Public Const PI_MESHES As String = "Meshes"

    Private _groupName As String
    Public Property GroupName As String
        Get
            Return _groupName
        End Get
        Set(value As String)
            ' VB string = treats Nothing and "" as equal, so switching between them raises no
            ' PropertyChanged.
            If Not value = _groupName Then
                _groupName = value
                OnPropertyChanged(NameOf(GroupName))
            End If
        End Set
    End Property

    Public Const PI_GROUP_NAME As String = "GroupName"

#End Region

#Region "Eventhandler"

    ''' <summary>
    ''' Forwards the same selection to both targets, skipping whichever one is not set.
    ''' </summary>
    Private Sub SelectRingsControllerOnRingsSelected(sender As Object, e As EventArgs)
        If SplitMeshController IsNot Nothing Then
            SplitMeshController.SelectedRings = _selectRingsController.SelectedRings
        End If
        If ViewportController IsNot Nothing Then
            ViewportController.SelectedRings = _selectRingsController.SelectedRings
        End If
    End Sub
    ''' <summary>
    ''' The viewport receives the new list before ShowGeneratedMeshes, so it draws this result. The
    ''' outward event follows the viewport update and carries Me as sender.
    ''' </summary>
    Private Sub SplitMeshControllerOnVolumesGenerated(sender As Object, e As EventArgs)
        If ViewportController IsNot Nothing Then
            ViewportController.GeneratedMeshes = SplitMeshController.GeneratedMeshes
            ViewportController.ShowGeneratedMeshes()
        End If
        RaiseEvent VolumesGenerated(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Passes whatever list the split controller now holds, without calling ShowGeneratedMeshes.
    ''' </summary>
    Private Sub SplitMeshControllerOnVolumesCleared(sender As Object, e As EventArgs)
        If ViewportController IsNot Nothing Then
            ViewportController.GeneratedMeshes = SplitMeshController.GeneratedMeshes
        End If
        RaiseEvent VolumesCleared(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' This handler and the three below pass the original sender and arguments through, so
    ''' listeners see the split controller as sender, unlike the two handlers above.
    ''' </summary>
    Private Sub SplitMeshControllerOnVolumeGenerationStarted(sender As Object, e As EventArgs)
        RaiseEvent VolumeGenerationStarted(sender, e)
    End Sub

    Private Sub SplitMeshControllerOnProgressUpdated(sender As Object, e As AbstractVolumeGenerationController.ProgressUpdatedEventargs)
        RaiseEvent ProgressUpdated(sender, e)
    End Sub
    Private Sub SplitMeshControllerOnProcessCanceled(sender As Object, e As EventArgs)
        RaiseEvent ProcessCanceled(sender, e)
    End Sub

    Private Sub SplitMeshControllerOnProcessErrorOccurred(sender As Object, e As AbstractVolumeGenerationController.ProcessErrorEventargs)
        RaiseEvent ProcessErrorOccurred(sender, e)
    End Sub

#End Region

#Region "Events"

    Public Event VolumesCleared(sender As Object, e As EventArgs)
    Public Event VolumesGenerated(sender As Object, e As EventArgs)
    Public Event VolumeGenerationStarted(sender As Object, e As EventArgs)
    Public Event ProgressUpdated(sender As Object, e As AbstractVolumeGenerationController.ProgressUpdatedEventargs)
    Public Event ProcessCanceled(sender As Object, e As EventArgs)
    Public Event ProcessErrorOccurred(sender As Object, e As AbstractVolumeGenerationController.ProcessErrorEventargs)

#End Region

#Region "INotifyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' This is public, so callers can raise change notifications, for example with the PI_
    ''' constants.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#End Region

End Class
