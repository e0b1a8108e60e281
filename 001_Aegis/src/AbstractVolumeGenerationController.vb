' Base for controllers that build a list of AegisMesh volumes from a selection of RingEntity
' rings. Subclasses do the actual building and clearing in GenerateMeshes and
' ClearGeneratedMeshes. Listeners are told of changes through PropertyChanged and through events
' for start, completion, clearing, progress, errors and cancellation. Changing the ring selection
' clears any existing meshes before the new selection is announced. Progress reports skip repeats
' and are posted to a caller-supplied SynchronizationContext.
Imports System.ComponentModel

Public MustInherit Class AbstractVolumeGenerationController
    Implements INotifyPropertyChanged

#Region "events"
    Public Event VolumeGenerationStarted(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event VolumesGenerated(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event VolumesCleared(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region
#Region "Properties"
    Private _GeneratedMeshes As List(Of AegisMesh)
    ''' <summary>
    ''' Property name carried by PropertyChanged when GeneratedMeshes is replaced; the setter passes
    ''' the same text as a literal.
    ''' </summary>
    Public Const PI_GENERATED_MESHES As String = "GeneratedMeshes"
    Public Property GeneratedMeshes() As List(Of AegisMesh)
        Get
            Return _GeneratedMeshes
        End Get
        Set(ByVal value As List(Of AegisMesh))
            ' This is a reference check, so assigning the same list instance raises no
            ' notification even if its contents have changed.
            If value IsNot _GeneratedMeshes Then
                _GeneratedMeshes = value
                OnPropertyChanged("GeneratedMeshes")
            End If
        End Set
    End Property
    Public ReadOnly Property VolumesHaveBeenGenerated() As Boolean
        Get
            ' False both when no list has been assigned and when the assigned list is empty.
            Return GeneratedMeshes IsNot Nothing AndAlso GeneratedMeshes.Count > 0
        End Get
    End Property



    Private _SelectedRings As List(Of RingEntity)
    Public Const PI_SELECTEDRINGS As String = "SelectedRings"
    Public Property SelectedRings() As List(Of RingEntity)
        Get
            Return _SelectedRings
        End Get
        Set(ByVal value As List(Of RingEntity))
            If value IsNot _SelectedRings Then
                _SelectedRings = value
                ' Meshes built for the previous selection are cleared before listeners hear of the
                ' new one; the clear is skipped while GeneratedMeshes is Nothing.
                If GeneratedMeshes IsNot Nothing Then ClearGeneratedMeshes()
                OnPropertyChanged("SelectedRings")
            End If
        End Set
    End Property

#End Region
#Region "Functions"
    Public MustOverride Sub GenerateMeshes()
    Public MustOverride Sub ClearGeneratedMeshes()



    Protected Sub OnVolumeGenerationStarted()
        RaiseEvent VolumeGenerationStarted(Me, New EventArgs)
    End Sub

    Protected Sub OnVolumesGenerated()
        RaiseEvent VolumesGenerated(Me, New EventArgs)
    End Sub
    Protected Sub OnVolumesCleared()
        RaiseEvent VolumesCleared(Me, New EventArgs)
    End Sub
    Partial Public Class ProgressUpdatedEventargs
        Inherits EventArgs
        Public Property Message As String
        Public Property Percentage As Integer

        Public Sub New(message As String, percentage As Integer)
            Me.Message = message
            Me.Percentage = percentage
        End Sub
    End Class
    Public Event ProgressUpdated(sender As Object, e As ProgressUpdatedEventargs)

    Partial Public Class ProcessErrorEventargs
        Inherits EventArgs
        Public Property Message As String
        Public Property Exception As Exception

        Public Sub New(message As String, exception As Exception)
            Me.Message = message
            Me.Exception = exception
        End Sub
    End Class
    Public Event ProcessErrorOccurred(sender As Object, e As ProcessErrorEventargs)
    ''' <summary>
    ''' Bundles the message and the exception into one ProcessErrorEventargs, so handlers receive
    ''' both together.
    ''' </summary>
    Protected Sub OnProcessErrorOccurred(ByVal m As String, ByVal ex As Exception)
        RaiseEvent ProcessErrorOccurred(Me, New ProcessErrorEventargs(m, ex))
    End Sub

    Public Event ProcessCanceled(sender As Object, e As EventArgs)

    Protected Sub OnProcessCanceled()
        RaiseEvent ProcessCanceled(Me, New EventArgs)
    End Sub


    Protected Sub ReportProgress(ByVal context As System.Threading.SynchronizationContext, ByVal message As String, ByVal percentage As Integer)
        ' A report is posted only when the message or the percentage differs from the last pair
        ' posted. For example, calling twice with the same message at 40 posts once.
        If Not (message = _lastProgressMessage And percentage = _lastProgressPercentage) Then
            _lastProgressMessage = message
            _lastProgressPercentage = percentage
            ' The context is dereferenced, so it must not be Nothing. The callback reads the
            ' shared fields when it runs, not when it is posted, so it raises whatever pair is
            ' current at that moment.
            context.Post(New System.Threading.SendOrPostCallback(Sub()
                                                                     RaiseEvent ProgressUpdated(Me, New ProgressUpdatedEventargs(_lastProgressMessage, _lastProgressPercentage))
                                                                 End Sub
                                                                 ), Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Last reported pair, written by ReportProgress and read by the posted callbacks.
    ''' </summary>
    Dim _lastProgressMessage As String
    Dim _lastProgressPercentage As Integer


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised on the caller's thread without any context marshalling, unlike ProgressUpdated.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region




End Class
