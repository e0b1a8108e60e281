' The class runs a split of the selected mesh against SelectedRings on a ThreadedMeshSplitter.
' Around that it holds several mesh lists and the chosen mesh as change-notifying properties.
' GenerateMeshes first announces the start. If either input is missing it sets an empty result;
' otherwise it creates a cancellation source, hands the current synchronization context to the
' splitter and subscribes to its events. Completion and error callbacks post back onto that
' context, so results and notifications are raised there. CancelMeshGeneration signals the source,
' clears results and reports cancellation at once, and a completion posted later is dropped
' because it checks the same source.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Aegis.ISO10303_21
Imports CircularProgressBar

Imports System.Windows.Forms.DataVisualization.Charting
Imports UU_CAD
Imports WinFormAnimation

Partial Public Class SplitMeshController
    Inherits AbstractVolumeGenerationController

    Private WithEvents _thread As Thread
    Private _syncContext As SynchronizationContext
    Private _tokenSource As CancellationTokenSource
    Private _outputMeshes As List(Of CADMesh)

    Public Property ProjectMeshes As AegisMeshList
        Get
            Return _ProjectMeshes
        End Get

        Set(value As AegisMeshList)
            ' Setters compare by reference, so assigning the same list instance again raises no
            ' notification even if its contents changed.
            If value IsNot _ProjectMeshes Then
                _ProjectMeshes = value
                OnPropertyChanged(NameOf(ProjectMeshes))
            End If
        End Set
    End Property
    Private _ProjectMeshes As AegisMeshList
    ''' <summary>
    ''' Holds the same text that NameOf gives for the property, so listeners can match the changed
    ''' name against it.
    ''' </summary>
    Public Const PI_PROJECT_MESHES As String = "ProjectMeshes"
    Public Property VoidMeshes As List(Of AegisMesh)
        Get
            Return _voidMeshes
        End Get

        Set(value As List(Of AegisMesh))
            If value IsNot _voidMeshes Then
                _voidMeshes = value
                OnPropertyChanged(NameOf(VoidMeshes))
            End If
        End Set
    End Property
    Private _voidMeshes As List(Of AegisMesh)
    Public Const PI_VOID_MESHES As String = "VoidMeshes"
    Public Property ContactMeshes As List(Of AegisMesh)
        Get
            Return _contactMeshes
        End Get

        Set(value As List(Of AegisMesh))
            If value IsNot _contactMeshes Then
                _contactMeshes = value
                OnPropertyChanged(NameOf(ContactMeshes))
            End If
        End Set
    End Property
    Private _contactMeshes As List(Of AegisMesh)
    Public Const PI_CONTACT_MESHES As String = "ContactMeshes"

    Public Property StopeOutlineMeshes As List(Of AegisMesh)
        Get
            Return _StopeOutlineMeshes
        End Get

        Set(value As List(Of AegisMesh))
            If value IsNot _StopeOutlineMeshes Then
                _StopeOutlineMeshes = value
                OnPropertyChanged(NameOf(StopeOutlineMeshes))
            End If
        End Set
    End Property
    Private _StopeOutlineMeshes As List(Of AegisMesh)
    Public Const PI_STOPE_OUTLINE_MESHES As String = "StopeOutlineMeshes"


    Public Property UnspecifiedMeshes As List(Of AegisMesh)
        Get
            Return _UnspecifiedMeshes
        End Get

        Set(value As List(Of AegisMesh))
            If value IsNot _UnspecifiedMeshes Then
                _UnspecifiedMeshes = value
                OnPropertyChanged(NameOf(UnspecifiedMeshes))
            End If
        End Set
    End Property
    Private _UnspecifiedMeshes As List(Of AegisMesh)
    Public Const PI_UNSPECIFIED_MESHES As String = "UnspecifiedMeshes"

    Public ReadOnly Property IsMeshSelected As Boolean
        Get
            ' Raises no change notification of its own, even when MeshToSplit changes.
            Return Not MeshToSplit Is Nothing
        End Get
    End Property

    Public Property MeshToSplit As AegisMesh
        Get
            Return _MeshToSplit
        End Get

        Set(value As AegisMesh)
            If value IsNot _MeshToSplit Then
                _MeshToSplit = value
                OnPropertyChanged(NameOf(MeshToSplit))
            End If
        End Set
    End Property
    Private _MeshToSplit As AegisMesh
    Public Const PI_MESH_TO_SPLIT As String = "MeshToSplit"


    Public Overrides Sub ClearGeneratedMeshes()
        ' A new empty list is assigned rather than the old one being emptied, so callers still
        ' holding the old list keep its contents.
        GeneratedMeshes = New List(Of AegisMesh)
        OnVolumesCleared()
    End Sub

    Public Overrides Sub GenerateMeshes()
        OnVolumeGenerationStarted()
        ' With either input missing the result is an empty list, and only the start notification
        ' is raised on this path.
        If MeshToSplit Is Nothing OrElse
            SelectedRings Is Nothing Then
            GeneratedMeshes = New List(Of AegisMesh)
        Else
            ' A fresh source per run is kept in the field so CancelMeshGeneration can signal it.
            _tokenSource = New CancellationTokenSource
            ' Taken on the calling thread; the splitter passes it back to the completion and error
            ' handlers, which post onto it.
            Dim ctx As SynchronizationContext = SynchronizationContext.Current
            Dim splitter As New ThreadedMeshSplitter(ctx, _tokenSource)
            ' Handlers are attached before the run starts so no event from the splitter is missed.
            AddHandler splitter.ProgressUpdated, AddressOf ReportProgress
            AddHandler splitter.Completed, AddressOf SplitterCompleted
            AddHandler splitter.ErrorOccurred, AddressOf HandleErrorOccurred
            AddHandler splitter.ProcessCanceled, AddressOf HandleProcessCanceled
            splitter.GenerateMeshes(MeshToSplit, SelectedRings)
        End If
    End Sub

    Public Sub CancelMeshGeneration()
        ' When no run is tracked, cancelling still clears the results and reports cancellation, so
        ' callers see the same outcome either way.
        If _tokenSource Is Nothing Then
            ClearGeneratedMeshes()
            OnProcessCanceled()
        Else
            _tokenSource.Cancel()
            ClearGeneratedMeshes()
            OnProcessCanceled()
        End If
    End Sub

    ''' <summary>
    ''' Left empty because CancelMeshGeneration already reports cancellation itself.
    ''' </summary>
    Private Sub HandleProcessCanceled(sender As Object, e As EventArgs)
    End Sub

    Private Sub HandleErrorOccurred(syncContext As SynchronizationContext, errorDescription As String, ex As Exception)
        ' Posting makes OnProcessErrorOccurred run on the captured context rather than on the
        ' thread that reported the error.
        syncContext.Post(Sub() OnProcessErrorOccurred(errorDescription, ex), Nothing)
    End Sub

    Private Sub SplitterCompleted(syncContext As SynchronizationContext, resultMeshes As List(Of AegisMesh))
        ' Copied when the splitter reports completion, so the queued code tests the source as it
        ' was at that moment, not whatever the field holds when the post runs.
        Dim source As CancellationTokenSource = _tokenSource
        syncContext.Post(Sub()
                             ' A cancel made after this was queued has already been reported.
                             If source IsNot Nothing AndAlso source.IsCancellationRequested Then Return
                             GeneratedMeshes = resultMeshes
                             ' Cleared so a later cancel takes the no-source path instead of
                             ' signalling a finished run.
                             _tokenSource = Nothing
                             OnVolumesGenerated()
                         End Sub, Nothing)
    End Sub


End Class
