' Coordinates a staged block model evaluation by wiring together sub-controllers for ring
' selection, volume generation, volume assignment and ring evaluation, plus a viewport. Each
' sub-controller setter moves its event subscriptions from the old instance to the new one. The
' handlers then push data downstream: selected rings go to every stage, generated meshes go to the
' viewport and the assignment stage, and assignments and ring colors go to the evaluation stage.
' After each change, UpdateEnableFlags recomputes three bindable flags that gate the later steps.
' Completion, clearing and export requests are re-raised to outside listeners, and ApplyChanges
' copies a finished evaluation into both scenarios.
Imports calmeZo.Utilities.Strings

Public Class BlockModelEvaluationController
    Implements System.ComponentModel.INotifyPropertyChanged

#Region " Commands "

#End Region

#Region " Fields "

    Private _meshes As List(Of AegisMesh)
    Private Shared ReadOnly TraceSource As New System.Diagnostics.TraceSource(My.Application.Info.AssemblyName)
#End Region

#Region " Method "

    ''' <summary>
    ''' Builds a name from the block model evaluation resource string via GetUniqueName; the
    ''' scenario argument is not read, so the result does not depend on which scenario is passed.
    ''' </summary>
    Private Function GetEvaluationName(ByVal scenario As Scenario) As String
        Dim existingNames As New List(Of String)
        ' The list of existing names is always empty here, so uniqueness is checked against
        ' nothing.
        Return My.Resources.UI_Strings.str_Block_Model_Evaluation.GetUniqueName(existingNames, False, 1, False)
    End Function

#End Region

#Region " Properties "

    Private WithEvents _selectRingsController As BMESelectRingsController
    ''' <summary>
    ''' Like the other sub-controller properties, the setter compares by reference and does nothing
    ''' when the same instance is assigned again, so handlers are never attached twice.
    ''' </summary>
    Public Property SelectRingsController As BMESelectRingsController
        Get
            Return _selectRingsController
        End Get
        Set(ByVal value As BMESelectRingsController)
            If value IsNot _selectRingsController Then
                ' Detaching from the outgoing controller first stops a replaced instance from
                ' still driving this coordinator; attaching to the incoming one follows the
                ' assignment.
                If _selectRingsController IsNot Nothing Then RemoveHandler _selectRingsController.RingsSelected, AddressOf SelectRings_RingsSelected
                _selectRingsController = value
                If _selectRingsController IsNot Nothing Then AddHandler _selectRingsController.RingsSelected, AddressOf SelectRings_RingsSelected
                OnPropertyChanged(PI_SELECT_RINGS_CONTROLLER)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The PI_ constants hold the exact property names, so PropertyChanged listeners can match on
    ''' them; keep each in step if a property is renamed.
    ''' </summary>
    Public Const PI_SELECT_RINGS_CONTROLLER As String = "SelectRingsController"

    Private WithEvents _volumeGenerationController As AbstractVolumeGenerationController
    Public Property VolumeGenerationController As AbstractVolumeGenerationController
        Get
            Return _volumeGenerationController
        End Get
        Set(value As AbstractVolumeGenerationController)
            If value IsNot _volumeGenerationController Then
                ' Both VolumesGenerated and VolumesCleared are moved together, so mesh updates and
                ' mesh clears always come from the same generator.
                If _volumeGenerationController IsNot Nothing Then RemoveHandler _volumeGenerationController.VolumesGenerated, AddressOf VolumeGenerationController_VolumesGenerated
                If _volumeGenerationController IsNot Nothing Then RemoveHandler _volumeGenerationController.VolumesCleared, AddressOf VolumeGenerationController_VolumesCleared
                _volumeGenerationController = value
                If _volumeGenerationController IsNot Nothing Then
                    AddHandler _volumeGenerationController.VolumesGenerated, AddressOf VolumeGenerationController_VolumesGenerated
                End If
                If _volumeGenerationController IsNot Nothing Then AddHandler _volumeGenerationController.VolumesCleared, AddressOf VolumeGenerationController_VolumesCleared
                OnPropertyChanged(PI_VOLUME_GENERATION_CONTROLLER)
            End If
        End Set
    End Property
    Public Const PI_VOLUME_GENERATION_CONTROLLER As String = "VolumeGenerationController"

    Private WithEvents _volumeAssignmentController As BMEVolumeAssignmentController
    Public Property VolumeAssignmentController As BMEVolumeAssignmentController
        Get
            Return _volumeAssignmentController
        End Get
        Set(ByVal value As BMEVolumeAssignmentController)
            If value IsNot _volumeAssignmentController Then
                ' Three events are swapped here: assignment changes feed evaluation, highlight
                ' changes feed the viewport, and export requests are forwarded outward.
                If _volumeAssignmentController IsNot Nothing Then RemoveHandler _volumeAssignmentController.VolumeAssignmentsChanged, AddressOf VolumeAssignmentController_VolumeAssignmentsChanged
                If _volumeAssignmentController IsNot Nothing Then
                    RemoveHandler _volumeAssignmentController.HighlightedRingChanged, AddressOf VolumeAssignmentController_HighlightedRingChanged
                    RemoveHandler _volumeAssignmentController.MeshExportRequested, AddressOf VolumeAssignmentController_MeshExportRequested
                End If
                _volumeAssignmentController = value
                If _volumeAssignmentController IsNot Nothing Then AddHandler _volumeAssignmentController.VolumeAssignmentsChanged, AddressOf VolumeAssignmentController_VolumeAssignmentsChanged
                If _volumeAssignmentController IsNot Nothing Then AddHandler _volumeAssignmentController.HighlightedRingChanged, AddressOf VolumeAssignmentController_HighlightedRingChanged
                If _volumeAssignmentController IsNot Nothing Then AddHandler _volumeAssignmentController.MeshExportRequested, AddressOf VolumeAssignmentController_MeshExportRequested
                OnPropertyChanged(PI_VOLUME_Assignment_CONTROLLER)
            End If
        End Set
    End Property
    Public Const PI_VOLUME_Assignment_CONTROLLER As String = "VolumeAssignmentController"


    Private WithEvents _evaluateRingsController As BlockModelEvaluateRingsController
    Public Property EvaluateRingsController As BlockModelEvaluateRingsController
        Get
            Return _evaluateRingsController
        End Get
        Set(ByVal value As BlockModelEvaluateRingsController)
            ' EvaluationCompleted and EvaluationCleared are the only events taken from the
            ' evaluation stage; both end up re-raised by this class.
            If value IsNot _evaluateRingsController Then
                If _evaluateRingsController Is Nothing Then
                Else
                    RemoveHandler _evaluateRingsController.EvaluationCompleted, AddressOf EvaluateRingsController_EvaluationCompleted
                    RemoveHandler _evaluateRingsController.EvaluationCleared, AddressOf EvaluateRingsController_EvaluationCleared
                End If
                _evaluateRingsController = value
                If _evaluateRingsController Is Nothing Then
                Else
                    AddHandler _evaluateRingsController.EvaluationCompleted, AddressOf EvaluateRingsController_EvaluationCompleted
                    AddHandler _evaluateRingsController.EvaluationCleared, AddressOf EvaluateRingsController_EvaluationCleared
                End If
                OnPropertyChanged(PI_EVALUATE_RINGS_CONTROLLER)
            End If
        End Set
    End Property
    Public Const PI_EVALUATE_RINGS_CONTROLLER As String = "EvaluateRingsController"


    Private _viewportController As BMECADViewportController
    ''' <summary>
    ''' The viewport only receives data and raises nothing this class listens to, so its setter just
    ''' stores the reference and notifies.
    ''' </summary>
    Public Property ViewportController As BMECADViewportController
        Get
            Return _viewportController
        End Get
        Set(ByVal value As BMECADViewportController)
            If value IsNot _viewportController Then
                _viewportController = value

                OnPropertyChanged(PI_VIEWPORT_CONTROLLER)
            End If
        End Set
    End Property
    Public Const PI_VIEWPORT_CONTROLLER As String = "ViewportController"

    ''' <summary>
    ''' Commits only when the evaluation stage reports evaluated rings, and otherwise leaves both
    ''' scenarios untouched; EvaluateRingsController, CloneScenario and OriginalScenario must
    ''' already be set.
    ''' </summary>
    Public Sub ApplyChanges()

        If _EvaluateRingsController.RingsHaveBeenEvaluated = False Then
        Else
            ' The evaluation's name is taken from the controller's EvaluationName just before
            ' committing, so both scenarios receive the same name.
            _evaluateRingsController.BlockModelEvaluation.Name = _evaluateRingsController.EvaluationName

            ' The clone scenario gets the controller's own evaluation object, not a copy, so later
            ' edits in the controller show through there.
            CloneScenario.BlockModelEvaluation = _EvaluateRingsController.BlockModelEvaluation

            ' The original scenario gets a separate copy built against itself and is made visible,
            ' which keeps it independent of further edits in the working controller.
            OriginalScenario.BlockModelEvaluation = _EvaluateRingsController.BlockModelEvaluation.Clone(OriginalScenario)
            OriginalScenario.BlockModelEvaluation.Visible = True
        End If
    End Sub


    Public Property OriginalScenario As Scenario
    Public Property CloneScenario As Scenario

    Private _meshList As List(Of AegisMesh)
    ''' <summary>
    ''' Meshes is compared by reference, so replacing the list notifies listeners but changing items
    ''' in the same list does not.
    ''' </summary>
    Public Property Meshes As List(Of AegisMesh)
        Get
            Return _meshList
        End Get
        Set(ByVal value As List(Of AegisMesh))
            If value IsNot _meshList Then
                _meshList = value
                OnPropertyChanged(PI_MESHES)
            End If
        End Set
    End Property
    Public Const PI_MESHES As String = "Meshes"


    Private _blockModelPath As String
    Public Property BlockModelPath As String
        Get
            Return _blockModelPath
        End Get
        Set(ByVal value As String)

            ' VB string equality treats Nothing and an empty string as equal, so changing between
            ' those two neither stores the value nor raises PropertyChanged.
            If value = _blockModelPath Then
            Else
                _blockModelPath = value
                OnPropertyChanged(PI_BLOCKMODELPATH)
            End If
        End Set
    End Property
    Public Const PI_BLOCKMODELPATH As String = "BlockModelPath"

    Private _isVolumeAssignmentAvailable As Boolean

    Public Property isVolumeAssignmentAvailable As Boolean
        Get
            Return _isVolumeAssignmentAvailable
        End Get
        Set(ByVal value As Boolean)

            If _isVolumeAssignmentAvailable = value Then
            Else
                _isVolumeAssignmentAvailable = value
                OnPropertyChanged(PI_IS_VOLUME_ASSIGNMENT_AVAILABLE)
            End If
        End Set
    End Property
    Public Const PI_IS_VOLUME_ASSIGNMENT_AVAILABLE As String = "isVolumeAssignmentAvailable"


    Private _isEvaluationAvailable As Boolean
    Public Property isEvaluationAvailable As Boolean
        Get
            Return _isEvaluationAvailable
        End Get
        Set(ByVal value As Boolean)
            If _isEvaluationAvailable = value Then
            Else
                _isEvaluationAvailable = value
                OnPropertyChanged(PI_IS_EVALUATION_AVAILABLE)
            End If
        End Set
    End Property
    Public Const PI_IS_EVALUATION_AVAILABLE As String = "isEvaluationAvailable"


    Private _areRingsEvaluated As Boolean
    ''' <summary>
    ''' Mirrors EvaluateRingsController.RingsHaveBeenEvaluated; UpdateEnableFlags is what keeps it
    ''' current.
    ''' </summary>
    Public Property AreRingsEvaluated As Boolean
        Get
            Return _areRingsEvaluated
        End Get
        Set(ByVal value As Boolean)
            If _areRingsEvaluated = value Then
                Exit Property
            Else
                _areRingsEvaluated = value
                OnPropertyChanged(PI_ARE_RINGS_EVALUATED)
            End If
        End Set
    End Property
    Public Const PI_ARE_RINGS_EVALUATED As String = "AreRingsEvaluated"

#End Region

#Region " Enable/Disable Logic "

    ''' <summary>
    ''' Reads SelectRingsController, VolumeAssignmentController and EvaluateRingsController without
    ''' null checks, so all three must be assigned before any handler that calls this runs.
    ''' </summary>
    Private Sub UpdateEnableFlags()

        ' Step one gates step two: assignment becomes available as soon as any rings are selected.
        isVolumeAssignmentAvailable = SelectRingsController.RingsAreSelected

        ' Example: rings selected but no volumes assigned gives isVolumeAssignmentAvailable True
        ' and isEvaluationAvailable False.
        isEvaluationAvailable = VolumeAssignmentController.VolumesHaveBeenAssigned
        If isEvaluationAvailable Then
        Else
            ' Without assignments any earlier evaluation is cleared, even if nothing was
            ' evaluated, so results never outlive the assignments they came from.
            EvaluateRingsController.ClearEvaluation()
        End If
        ' Read after the possible clear, so AreRingsEvaluated reports the state that remains once
        ' stale results are dropped.
        AreRingsEvaluated = EvaluateRingsController.RingsHaveBeenEvaluated
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Passes the same SelectedRings reference to each stage that is present, skipping any that is
    ''' Nothing, and then recomputes the gating flags.
    ''' </summary>
    Private Sub SelectRings_RingsSelected(ByVal sender As Object, ByVal e As EventArgs)

        If VolumeGenerationController IsNot Nothing Then VolumeGenerationController.SelectedRings = _selectRingsController.SelectedRings
        If VolumeAssignmentController IsNot Nothing Then VolumeAssignmentController.SelectedRings = _selectRingsController.SelectedRings

        If EvaluateRingsController IsNot Nothing Then EvaluateRingsController.SelectedRings = _selectRingsController.SelectedRings
        If ViewportController IsNot Nothing Then ViewportController.SelectedRings = _selectRingsController.SelectedRings

        UpdateEnableFlags()
    End Sub

    ''' <summary>
    ''' The viewport gets the new meshes and is told to show them before the assignment stage
    ''' receives them; flags are recomputed afterward.
    ''' </summary>
    Private Sub VolumeGenerationController_VolumesGenerated(sender As Object, e As EventArgs)

        If ViewportController IsNot Nothing Then
            ViewportController.GeneratedMeshes = VolumeGenerationController.GeneratedMeshes
            ViewportController.ShowGeneratedMeshes()
        End If

        If VolumeAssignmentController IsNot Nothing Then VolumeAssignmentController.GeneratedMeshes = VolumeGenerationController.GeneratedMeshes
        UpdateEnableFlags()
    End Sub

    ''' <summary>
    ''' Assignments and ring colors are copied together so the evaluation stage always colors rings
    ''' to match the current assignments.
    ''' </summary>
    Private Sub VolumeAssignmentController_VolumeAssignmentsChanged(sender As Object, e As EventArgs)

        If EvaluateRingsController IsNot Nothing Then
            EvaluateRingsController.MeshAssignments = VolumeAssignmentController.MeshAssignments
            EvaluateRingsController.RingColors = VolumeAssignmentController.RingColors
        End If
        UpdateEnableFlags()
    End Sub

    ''' <summary>
    ''' On clear, the generator's current GeneratedMeshes are passed on in place of the old set, so
    ''' the viewport and the assignment stage drop the old meshes.
    ''' </summary>
    Private Sub VolumeGenerationController_VolumesCleared(sender As Object, e As EventArgs)

        If ViewportController IsNot Nothing Then ViewportController.GeneratedMeshes = VolumeGenerationController.GeneratedMeshes

        If VolumeAssignmentController IsNot Nothing Then VolumeAssignmentController.GeneratedMeshes = VolumeGenerationController.GeneratedMeshes

        ' The assignment stage receives the cleared meshes before its MeshAssignments are read, so
        ' the evaluation stage gets assignments that reflect the clear.
        If EvaluateRingsController IsNot Nothing Then EvaluateRingsController.MeshAssignments = VolumeAssignmentController.MeshAssignments

        UpdateEnableFlags()
    End Sub

    ''' <summary>
    ''' Only moves the highlight into the viewport; it changes no gating flag, so UpdateEnableFlags
    ''' is not called.
    ''' </summary>
    Private Sub VolumeAssignmentController_HighlightedRingChanged(sender As Object, e As EventArgs)

        If ViewportController IsNot Nothing Then ViewportController.HighlightedRingEntity = VolumeAssignmentController.HighlightedRing
    End Sub

    Private Sub EvaluateRingsController_EvaluationCompleted(ByVal sender As Object, ByVal e As EventArgs)

        ' Flags are updated before the event is raised, so listeners see an AreRingsEvaluated
        ' value that is already current.
        UpdateEnableFlags()

        RaiseEvent EvaluationCompleted(Me, e)
    End Sub

    ''' <summary>
    ''' Follows the same order as completion: refresh the flags, then notify listeners, with this
    ''' controller as sender.
    ''' </summary>
    Private Sub EvaluateRingsController_EvaluationCleared(sender As Object, e As EventArgs)
        ' cleared

        UpdateEnableFlags()
        RaiseEvent EvaluationCleared(Me, e)
    End Sub

    ''' <summary>
    ''' This class performs no export itself; it passes the original event arguments outward with
    ''' itself as the sender.
    ''' </summary>
    Private Sub VolumeAssignmentController_MeshExportRequested(sender As Object, e As BMEVolumeAssignmentController.ExportMeshesButtonClickedEventArgs)
        RaiseEvent MeshExportRequested(Me, e)
    End Sub

    ''' <summary>
    ''' These three events let outside code observe this coordinator alone and never subscribe to
    ''' the sub-controllers directly.
    ''' </summary>
    Public Event EvaluationCompleted(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EvaluationCleared(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MeshExportRequested(ByVal sender As Object, ByVal e As BMEVolumeAssignmentController.ExportMeshesButtonClickedEventArgs)

#End Region


#Region " INotifyPropertyChanged members "

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so callers can raise a change notification for any name; passing one of the PI_
    ''' constants keeps the name matching a real property.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))

    End Sub


#End Region

End Class
