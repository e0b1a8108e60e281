' Holds the state a ring-evaluation view binds to, and raises PropertyChanged as that state
' changes. LoadAttributes reads the attribute names from the block model file, and the user picks
' from them with SelectAttribute and DeselectAttribute. EvaluateMeshes gathers every mesh that has
' a ring assigned and then branches on CalculationMode. Mode 1 runs the selected attributes
' through an EvaluationManager worker. Mode 2 works out volume times density on the calling
' thread. Both paths build a BlockModelEvaluationRings from the per-mesh results and the ring
' colours, then finish in OnEvaluationCompleted, which updates the error message before raising
' EvaluationCompleted.
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.IO
Imports Aegis.BlockModelEvaluation
Imports calmeZo.Utilities.Logging
Imports Serilog
Imports UUBase.Common.Core
Imports UU_IO.Datamine.Readers
Imports UUBase.Common.Interfaces
Imports System.ComponentModel
Imports UU_CAD
Imports Aegis.My.Resources

Public Class BlockModelEvaluateRingsController
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Created on the first read of Logger and then shared by all instances.
    ''' </summary>
    Private Shared _logger As ILogger
    Private Shared ReadOnly Property Logger As ILogger
        Get
            If _logger Is Nothing Then
                _logger = LogManager.GetLogger(Of BlockModelEvaluateRingsController)()
            End If
            Return _logger
        End Get
    End Property

    ''' <summary>
    ''' A new manager is built for each attribute evaluation in EvaluateMeshes and set to Nothing in
    ''' its completion handler, so each run's handler is attached to its own worker.
    ''' </summary>
    Private _evaluationManager As EvaluationManager
    
    Public Event EvaluationCompleted As BlockModelEvaluateRingsController.EvaluationCompletedEventHandler
    Public Event EvaluationBegun As BlockModelEvaluateRingsController.EvaluationBegunEventHandler
    Public Event EvaluationCleared As BlockModelEvaluateRingsController.EvaluationClearedEventHandler

    ''' <summary>
    ''' ShowError runs first so that CurrentErrorMessage already reflects the outcome when
    ''' subscribers react; e is Nothing when it comes from the volume path.
    ''' </summary>
    Private Sub OnEvaluationCompleted(e As RunWorkerCompletedEventArgs) 
        Me.ShowError()
        RaiseEvent EvaluationCompleted(Me, e)
    End Sub

    #Region "Properties"

    Public Property BlockModelPath As String
        Get
            Return _blockModelPath
        End Get
        Set(value As String)
            If value = _blockModelPath Then
                Return
            End If
            _blockModelPath = value
            Me.OnPropertyChanged(UI_Strings.str_BlockModelPath)
        End Set
    End Property
    Private _blockModelPath As String
    Public Const PI_BLOCKMODELPATH As String = "BlockModelPath"

    ''' <summary>
    ''' Also notifies UACButtonEnabled, because that property only mirrors this one.
    ''' </summary>
    Public Property BlockModelLoaded As Boolean
        Get
            Return _blockModelLoaded
        End Get
        Set(value As Boolean)
            If value = _blockModelLoaded Then
                Return
            End If
            _blockModelLoaded = value
            Me.OnPropertyChanged(PI_BLOCKMODELLOADED)
            Me.OnPropertyChanged(NameOf(UACButtonEnabled))
        End Set
    End Property
    Private _blockModelLoaded As Boolean
    Public Const PI_BLOCKMODELLOADED As String = "BlockModelLoaded"

    ''' <summary>The evaluation by the block model's attributes (the view's UAC button) needs the block model's attributes loaded.</summary>
    Public ReadOnly Property UACButtonEnabled As Boolean
        Get
            Return BlockModelLoaded
        End Get
    End Property

    ''' <summary>
    ''' The setter compares by reference, so changing the list in place (RemoveAt in LoadAttributes)
    ''' raises no notification; only assigning a different list does.
    ''' </summary>
    Public Property BlockModelAttributes As List(Of String)
        Get
            Return _blockModelAttributes
        End Get
        Set(value As List(Of String))
            If value IsNot _blockModelAttributes Then
                _blockModelAttributes = value
                Me.OnPropertyChanged(UI_Strings.str_BlockModelAttributes)
            End If
        End Set
    End Property
    Private _blockModelAttributes As List(Of String)
    Public Const PI_BLOCKMODELATTRIBUTES As String = "BlockModelAttributes"

    ''' <summary>
    ''' Edited in place by SelectAttribute and DeselectAttribute, which raise no notification, so a
    ''' view watching this property sees only whole-list replacements.
    ''' </summary>
    Public Property SelectedBlockModelAttributes As List(Of String)
        Get
            Return _selectedBlockModelAttributes
        End Get
        Set(value As List(Of String))
            If value IsNot _selectedBlockModelAttributes Then
                _selectedBlockModelAttributes = value
                Me.OnPropertyChanged(UI_Strings.str_SelectedBlockModelAttributes)
            End If
        End Set
    End Property
    Private _selectedBlockModelAttributes As List(Of String)
    Public Const PI_SELECTEDBLOCKMODELATTRIBUTES As String = "SelectedBlockModelAttributes"

    ''' <summary>
    ''' Used by both modes: it is passed to the worker in mode 1 and multiplied by each mesh volume
    ''' in mode 2.
    ''' </summary>
    Public Property DefaultDensity As Double
        Get
            Return _defaultDensity
        End Get
        Set(value As Double)
            If value = _defaultDensity Then
                Return
            End If
            _defaultDensity = value
            Me.OnPropertyChanged(UI_Strings.str_DefaultDensity)
        End Set
    End Property
    Dim _defaultDensity As Double
    Public Const PI_DEFAULTDENSITY As String = "DefaultDensity"

    ''' <summary>
    ''' EvaluateMeshes acts on 1 (attribute evaluation in the background) and 2 (volume times
    ''' density); any other value does nothing. Changing the mode discards the current evaluation
    ''' before notifying.
    ''' </summary>
    Public Property CalculationMode As Integer
        Get
            Return _calculationMode
        End Get
        Set(value As Integer)
            If value = _calculationMode Then
                Return
            End If
            _calculationMode = value
            Me.ClearEvaluation()
            Me.OnPropertyChanged(UI_Strings.str_CalculationMode)
        End Set
    End Property
    Private _calculationMode As Integer
    Public Const PI_CALCULATIONMODE As String = "CalculationMode"

    ''' <summary>
    ''' If calculating using selection, then this stores the rings currently being calculated.
    ''' </summary>
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _selectedRings
        End Get
        Set(value As List(Of RingEntity))
            If value IsNot _selectedRings Then
                _selectedRings = value
                Me.OnPropertyChanged(UI_Strings.str_SelectedRings)
            End If
        End Set
    End Property
    Private _selectedRings As List(Of RingEntity)
    Public Const PI_SELECTEDRINGS As String = "SelectedRings"

    ''' <summary>
    ''' Meshes mapped to Nothing are skipped by EvaluateMeshes; both evaluation paths look the ring
    ''' up here again for each mesh they return.
    ''' </summary>
    Public Property MeshAssignments As Dictionary(Of AegisMesh, RingEntity)
        Get
            Return _meshAssignments
        End Get
        Set(value As Dictionary(Of AegisMesh, RingEntity))
            If value IsNot _meshAssignments Then
                _meshAssignments = value
                Me.OnPropertyChanged(UI_Strings.str_MeshAssignments)
            End If
        End Set
    End Property
    Private _meshAssignments As Dictionary(Of AegisMesh, RingEntity)
    Public Const PI_MESH_ASSIGNMENTS As String = "MeshAssignments"

    ''' <summary>
    ''' Nothing until an evaluation finishes and again after ClearEvaluation; RingsHaveBeenEvaluated
    ''' and UpdateErrorMessage depend on it.
    ''' </summary>
    Public Property BlockModelEvaluation As BlockModelEvaluationRings

    ''' <summary>
    ''' Colors for the rings currently being evaluated.
    ''' </summary>
    Public Property RingColors As Dictionary(Of RingEntity, Color)

    ''' <summary>
    ''' Compared by reference; HighlightedObjectChanged is raised before the PropertyChanged
    ''' notification.
    ''' </summary>
    Public Property HighlightedObject As Object
        Get
            Return _highlightedObject
        End Get
        Set(value As Object)
            If value Is _highlightedObject Then
                Return
            End If
            _highlightedObject = value
            RaiseEvent HighlightedObjectChanged(Me, New EventArgs)
            Me.OnPropertyChanged(UI_Strings.str_HighlightedObject)
        End Set
    End Property
    Private _highlightedObject As Object
    Public Const PI_HIGHLIGHTED_OBJECT As String = "HighlightedObject"
    Public Event HighlightedObjectChanged As BlockModelEvaluateRingsController.HighlightedObjectChangedEventHandler

    Public Property EvaluationName As String
        Get
            Return _evaluationName
        End Get
        Set(value As String)
            If value = _evaluationName Then
                Return
            End If
            _evaluationName = value
            Me.OnPropertyChanged(UI_Strings.str_name)
        End Set
    End Property
    Private _evaluationName As String
    Public Const PI_EVALUATION_NAME = "EvaluationName"

    ''' <summary>
    ''' The shared String.Equals copes with Nothing on either side, but it treats Nothing and an
    ''' empty string as different, so switching between them still notifies.
    ''' </summary>
    Public Property CurrentErrorMessage As String
        Get
            Return _currentErrorMessage
        End Get
        Set(value As String)
            If String.Equals(_currentErrorMessage, value) Then
                Return
            End If
            _currentErrorMessage = value
            Me.OnPropertyChanged(UI_Strings.str_CurrentErrorMessage)
        End Set
    End Property
    Private _currentErrorMessage As String
    Public Const PI_CURRENT_ERROR_MESSAGE As String = "CurrentErrorMessage"
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Evaluation"

    ''' <summary>
    ''' Runs synchronously. Each mesh gets tonnage = volume × DefaultDensity (volume 10 at density
    ''' 2.7 gives 27) and an empty attribute dictionary. The loop casts every item to AegisMesh,
    ''' which holds because EvaluateMeshes takes the meshes from MeshAssignments keys.
    ''' </summary>
    Private Sub EvaluateMeshVolumes(meshes As IReadOnlyList(Of CADMesh))
        Logger.Debug("runworkerasync called")
        Dim results As New Dictionary(Of MeshResults, Ring)
        Dim colors As New Dictionary(Of Ring, Color)
        For Each mesh As AegisMesh In meshes
            Dim meshResult = New MeshResults(mesh, mesh.Volume, mesh.Volume * DefaultDensity, DefaultDensity, New Dictionary(Of String, Double))
            results(meshResult) = MeshAssignments(mesh).Ring
        Next
        For Each ringColor As KeyValuePair(Of RingEntity, Color) In RingColors
            colors.Add(ringColor.Key.Ring, ringColor.Value)
        Next
        Me.BlockModelEvaluation = New BlockModelEvaluationRings(results, colors)
        ' No RunWorkerCompletedEventArgs exists on this path, so subscribers receive Nothing and
        ' must handle it.
        OnEvaluationCompleted(Nothing)
        Logger.Debug("Mesh Qualities Loaded")
    End Sub

    ''' <summary>
    ''' Needs _evaluationManager to be set first, which EvaluateMeshes does. The handler is attached
    ''' before RunWorkerAsync so that a fast completion is still caught. The worker gets the meshes,
    ''' the attributes and the density in one tuple.
    ''' </summary>
    Private Sub LoadMeshQualityAttributes(attributes As IEnumerable(Of String), meshes As IReadOnlyList(Of CADMesh))
        Dim arguments = New Tuple(Of IEnumerable(Of CADMesh), IEnumerable(Of String), Double)(meshes, attributes, Me.DefaultDensity)
        Dim results As New Dictionary(Of MeshResults, Ring)
        AddHandler Me._evaluationManager.RunWorkerCompleted,
            Sub(sender As Object, e As RunWorkerCompletedEventArgs)
                Logger.Debug("Evaluation worker completed")
                ' Dropping the reference means the next run builds a new manager instead of adding
                ' a second handler to this one.
                _evaluationManager = Nothing
                ' On a worker error or a Nothing result, the previous BlockModelEvaluation is
                ' kept, but OnEvaluationCompleted still runs so the error message and the
                ' subscribers are updated.
                If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                    For Each result As KeyValuePair(Of Integer, Dictionary(Of String, Double)) In CType(e.Result, Dictionary(Of Integer, Dictionary(Of String, Double)))
                        ' The result key is the mesh's index in the same list that was handed to
                        ' the worker, so a key of 0 maps back to meshes(0).
                        Dim mesh = CType(meshes(result.Key), AegisMesh)
                        Dim meshResult = New MeshResults(mesh, result.Value)
                        results(meshResult) = MeshAssignments(mesh).Ring
                    Next
                    Dim colors = New Dictionary(Of Ring, Color)
                    For Each ringColor As KeyValuePair(Of RingEntity, Color) In RingColors
                        colors.Add(ringColor.Key.Ring, ringColor.Value)
                    Next
                    BlockModelEvaluation = New BlockModelEvaluationRings(results, colors)
                End If
                Me.OnEvaluationCompleted(e)
            End Sub
        Me._evaluationManager.RunWorkerAsync(arguments)
        ' Only the worker path raises EvaluationBegun, and it does so after the worker has been
        ' started; the volume path goes straight to EvaluationCompleted.
        RaiseEvent EvaluationBegun(Me, New EventArgs)
        Logger.Debug("runworkerasync called")
    End Sub

    ''' <summary>
    ''' Meshes without a ring are left out, so each mesh index the worker returns always refers to a
    ''' mesh that has a ring.
    ''' </summary>
    Public Sub EvaluateMeshes() 
        Logger.Debug("runworkerasync called")
        
        Dim aMeshes = New List(Of CADMesh)
        If MeshAssignments IsNot Nothing Then
            For Each entry As KeyValuePair(Of AegisMesh, RingEntity) In MeshAssignments
                If entry.Value Is Nothing Then
                    Continue For
                End If
                
                aMeshes.Add(CType(entry.Key, CADMesh))
            Next
        End If
        Select Case Me.CalculationMode

            Case 1
                
                Dim attributes As New List(Of String)
                If SelectedBlockModelAttributes IsNot Nothing Then
                    For Each attribute As String In SelectedBlockModelAttributes
                        ' Names are trimmed before they go to the worker; the stored selection
                        ' keeps its original spacing.
                        attributes.Add(attribute.ToString.Trim())
                    Next
                End If
                Dim aTriangleOutputs As String
                Try
                    aTriangleOutputs = GetTriangleOutputsFolder(BlockModelPath)
                Catch ex As Exception
                    OnEvaluationCompleted(New RunWorkerCompletedEventArgs(Nothing, ex, True))
                    Exit Sub
                End Try
                
                _evaluationManager = New EvaluationManager(BlockModelPath, aTriangleOutputs)
                ' Tells the manager which field name identifies each triangle; it is set before
                ' the worker starts.
                _evaluationManager.TriangleIDFieldName = "TriangleID"
                LoadMeshQualityAttributes(attributes, aMeshes)

            Case 2
                EvaluateMeshVolumes(aMeshes)
        End Select
    End Sub

    ''' <summary>
    ''' Places the output folder at the root of the block model's drive, so a model at
    ''' D:\Models\pit.dm gives D:\Aegis\TriangleOutputs. CreateDirectory does nothing if the folder
    ''' already exists, and then the current user is granted Modify and Synchronize, inherited by
    ''' subfolders and files.
    ''' </summary>
    Private Function GetTriangleOutputsFolder(blockModelFile As String) As String
        
        ' Checks the file and its root before anything is created on disk.
        If Not File.Exists(blockModelFile) Then Throw New FileNotFoundException(UI_Strings.str_Filedoesntexist, blockModelFile)

        Dim root As String = Path.GetPathRoot(blockModelFile)
        If Not Directory.Exists(root) Then
            Throw New DirectoryNotFoundException(String.Format(UI_Strings.str_The_folder_doesn_exist, root))
        End If
        Dim folder As String = Path.Combine(root, "Aegis", "TriangleOutputs")

        Try

            
            Dim ds As DirectorySecurity = New DirectorySecurity()
            
            Dim sid As SecurityIdentifier = WindowsIdentity.GetCurrent().User
            ds.AddAccessRule(New FileSystemAccessRule(sid,
                                        FileSystemRights.Modify Or FileSystemRights.Synchronize,
                                        InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit,
                                        PropagationFlags.None,
                                        AccessControlType.Allow))

            Directory.CreateDirectory(folder)
            Directory.SetAccessControl(folder, ds)
        Catch ex As UnauthorizedAccessException 
            Throw New Exception(UI_Strings.str_The_user_doesn_permission_to_modify, ex)
        End Try

        Return folder
    End Function

    Public Sub LoadAttributes() 
        ' Both lists are reset before reading, so a failed or skipped load leaves no attributes
        ' and an empty selection.
        BlockModelAttributes = Nothing
        SelectedBlockModelAttributes = New List(Of String)()
        If Not String.IsNullOrEmpty(BlockModelPath) AndAlso File.Exists(BlockModelPath) Then
            Try
                Dim aBlockModelReader = New UU_IO.Datamine.Readers.BlockModelReader(BlockModelPath)
                BlockModelAttributes = aBlockModelReader.RetrieveAttributes()
            Catch ex As IOException
                MessageBox.Show(String.Format(UI_Strings.str_This_Block_Model_appears_to_be_open, ex.Message), UI_Strings.str_Block_Model_Locked)
                BlockModelLoaded = False
                Exit Sub
            End Try

            
            ' Removes only the first attribute matching the X resource name, compared after
            ' trimming and ignoring case; the next block does the same for Y.
            Dim rate = BlockModelAttributes.FindIndex(Function(attribute) attribute.Trim().Equals(UI_Strings.str_X, StringComparison.OrdinalIgnoreCase))
            If rate <> -1 Then
                BlockModelAttributes.RemoveAt(rate)
            End If
            
            
            rate = BlockModelAttributes.FindIndex(Function(attribute) attribute.Trim().Equals(UI_Strings.str_Y, StringComparison.OrdinalIgnoreCase))
            If rate <> -1 Then
                BlockModelAttributes.RemoveAt(rate)
            End If

            BlockModelLoaded = True
        Else
            BlockModelLoaded = False
        End If

    End Sub

    ''' <summary>
    ''' Selects attribute.
    ''' </summary>
    ''' <param name="attribute">The attribute to select.</param>
    Public Sub SelectAttribute(attribute As String) 
        ' If the list is Nothing, a new one is assigned, which raises the only notification this
        ' method can cause; repeated names are ignored.
        If SelectedBlockModelAttributes Is Nothing Then
            SelectedBlockModelAttributes = New List(Of String)()
        End If
        If Not SelectedBlockModelAttributes.Contains(attribute) Then
            SelectedBlockModelAttributes.Add(attribute)
        End If
    End Sub

    ''' <summary>
    ''' Deselects attribute.
    ''' </summary>
    ''' <param name="attribute">The attribute to deselect.</param>
    Public Sub DeselectAttribute(attribute As String) 
        ' Removal happens in place, so no PropertyChanged is raised; an unknown name or a Nothing
        ' list is ignored.
        If SelectedBlockModelAttributes IsNot Nothing Then
            If SelectedBlockModelAttributes.Contains(attribute) Then
                SelectedBlockModelAttributes.Remove(attribute)
            End If
        End If
    End Sub

    Public Sub ShowError() 
        ' Nothing in this class sets the flag back to False, so after the first completion any
        ' later empty evaluation shows the message.
        Me.omExternalError = True
        Me.UpdateErrorMessage()
    End Sub
    ''' <summary>
    '''  Assign the (possibly contradictory) error messages and show or hide the error
    ''' </summary>
    Private Sub UpdateErrorMessage() 
        ' A non-empty evaluation clears the message whatever the flag says.
        If RingsHaveBeenEvaluated() Then
            CurrentErrorMessage = String.Empty
            Return
        End If

        
        
        ' Before any evaluation has completed the flag is False, so no message is shown yet.
        If omExternalError Then
            CurrentErrorMessage = UI_Strings.str_No_rings_evaluated
        Else
            CurrentErrorMessage = String.Empty
        End If
    End Sub
    Private omExternalError As Boolean

    Public Function RingsHaveBeenEvaluated() As Boolean
        ' An evaluation with zero entries counts as not evaluated, which makes UpdateErrorMessage
        ' show the no-rings message.
        Return BlockModelEvaluation IsNot Nothing AndAlso BlockModelEvaluation.Evaluations.Count > 0
    End Function

    ''' <summary>
    ''' EvaluationCleared is raised only when there was something to clear, so two calls in a row
    ''' raise it once.
    ''' </summary>
    Public Sub ClearEvaluation() 
        If BlockModelEvaluation Is Nothing Then
            Return
        End If
        Me.BlockModelEvaluation = Nothing
        RaiseEvent EvaluationCleared(Me, New EventArgs)
    End Sub

#End Region

#Region "ObservablePattern"

    ''' <summary>
    ''' The argument becomes PropertyChangedEventArgs.PropertyName, so listeners match on whatever
    ''' string each setter passes here.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String) 
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#End Region

    ''' <summary>
    ''' Completion handlers can receive Nothing for e, from the volume path, or a failed result with
    ''' Cancelled set, from the folder check.
    ''' </summary>
    Public Delegate Sub EvaluationCompletedEventHandler(sender As Object, e As RunWorkerCompletedEventArgs)
    Public Delegate Sub EvaluationClearedEventHandler(sender As Object, e As EventArgs)
    Public Delegate Sub EvaluationBegunEventHandler(sender As Object, e As EventArgs)
    Public Delegate Sub HighlightedObjectChangedEventHandler(sender As Object, e As EventArgs)

End Class
