' Two classes work here. BlockModelEvaluationRings holds one evaluation's mesh results grouped by
' ring. It keeps its meshes in the CAD mesh list of its parent scenario's project, passes
' visibility and selection down to each ring result, and raises property-change notifications. It
' copies itself through a JSON data-package round trip. EvaluationManager is a BackgroundWorker
' that writes the meshes and a config file under WorkingFolder, starts an external evaluator, and
' polls it until it exits or is cancelled. It then reads the summary CSV into EvaluationResults,
' keyed by triangle ID and then by attribute.
Imports System.Threading
Imports calmeZo.Utilities.Logging
Imports Serilog
Imports calmeZo.Utilities
Imports Newtonsoft.Json
Imports System.Text
Imports UU_CAD

Namespace BlockModelEvaluation
	''' <summary>
	''' Class that represent the triangle attribute and the end points actual values
	''' </summary>
	Partial Public Class BlockModelEvaluationRings
		Implements ComponentModel.INotifyPropertyChanged, ICloneable

#Region "Declarations"


		''' <summary>
		''' Its project's CAD mesh list holds this evaluation's meshes; change it only through
		''' ParentScenario so that list stays in step.
		''' </summary>
		Private m_ParentScenario As Scenario
		''' <summary>
		''' These PI_ constants are the property names passed to OnPropertyChanged.
		''' </summary>
		Public Const PI_PARENT_SCENARIO As String = "ParentScenario"

		''' <summary>
		''' Entries may be Nothing; every loop over the list skips them.
		''' </summary>
		Private m_Evaluations As List(Of RingMeshResults)
		Public Const PI_EVALUATIONS As String = "Evaluations"
		Private m_Name As String

		Public Const PI_NAME As String = "Name"

		Private m_Visible As Boolean

		Public Const PI_VISIBLE As String = "Visible"

#End Region 'Declarations

#Region "Constructors"

		''' <summary>
		''' The evaluation of meshes assigned to rings: the results grouped by ring, each ring in its
		''' colour (black when it has none), all shown.
		''' </summary>
		Public Sub New(results As Dictionary(Of MeshResults, UUBase.Common.Core.Ring), colors As Dictionary(Of UUBase.Common.Core.Ring, Color))
			' Groups follow each ring's first appearance in the dictionary. For example, meshes
			' m1, m2 on ring A and m3 on ring B give two entries: A with [m1, m2] and B with [m3].
			' Rings missing from colors get Color.Black.
			Me.New(results.GroupBy(Function(kvp) kvp.Value).Select(Function(g) New RingMeshResults(g.Key, If(colors.ContainsKey(g.Key), colors(g.Key), Color.Black), g.Select(Function(kvp) kvp.Key).ToList(), True)).ToList(), String.Empty, True)
		End Sub

		''' <summary>
		''' Keeps the caller's list instance. ParentScenario stays Nothing here, so no meshes reach
		''' a CAD view until it is assigned.
		''' </summary>
		Public Sub New(ring_assignments As List(Of RingMeshResults), name As String, visible As Boolean)
			m_Evaluations = ring_assignments
			m_Name = name
			m_Visible = visible
		End Sub

#End Region

#Region "Methods"

		''' <summary>
		''' Used by the Visible setter; a Nothing Evaluations list makes the For Each throw.
		''' </summary>
		Private Sub SetEvaluationVisibility(value As Boolean)
			For Each item In Evaluations
				If item IsNot Nothing Then
					item.Visible = value
				End If
			Next
		End Sub

		''' <summary>
		''' Does nothing without a scenario and project; otherwise removes each mesh that
		''' GetAllMeshes yields.
		''' </summary>
		Public Sub RemoveMeshesFromCADView()
			If ParentScenario IsNot Nothing AndAlso ParentScenario.Project IsNot Nothing Then
				For Each item As AegisMesh In Me.GetAllMeshes()
					ParentScenario.Project.CADMeshes.Remove(item)
				Next
			End If
		End Sub

		Public Sub AddMeshesToCADView()
			If ParentScenario IsNot Nothing AndAlso ParentScenario.Project IsNot Nothing Then
				For Each item As AegisMesh In Me.GetAllMeshes()
					' The Contains check stops a mesh being added twice when this runs again for
					' the same project.
					If (Not ParentScenario.Project.CADMeshes.Contains(item)) Then
						ParentScenario.Project.CADMeshes.Add(item)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Only forwards the flag to each non-Nothing ring result.
		''' </summary>
		Public Sub SetSelected(selected As Boolean)
			For Each value As RingMeshResults In Evaluations
				If value IsNot Nothing Then
					value.SetSelected(selected)
				End If
			Next
		End Sub

#End Region

#Region "Properties"

		Public Property ParentScenario() As Scenario
			Get
				Return m_ParentScenario
			End Get
			Set(value As Scenario)
				' Order matters: meshes leave the old project while m_ParentScenario still points
				' to it, then join the new one. Assigning Nothing only removes them; assigning the
				' same instance does nothing.
				If Me.m_ParentScenario IsNot value Then
					RemoveMeshesFromCADView()
					m_ParentScenario = value
					AddMeshesToCADView()
					OnPropertyChanged(PI_PARENT_SCENARIO)
				End If
			End Set
		End Property


		Public Property Evaluations() As List(Of RingMeshResults)
			Get
				Return m_Evaluations
			End Get
			Set(value As List(Of RingMeshResults))
				' Compares by reference; replacing the list does not move any meshes in or out of
				' the CAD view.
				If Me.m_Evaluations IsNot value Then
					m_Evaluations = value
					OnPropertyChanged(PI_EVALUATIONS)
				End If
			End Set
		End Property


		Public Property Name() As String
			Get
				Return m_Name
			End Get
			Set(value As String)
				' VB string comparison treats Nothing as equal to an empty string, so that change
				' raises no event.
				If value <> m_Name Then
					m_Name = value
					OnPropertyChanged(PI_NAME)
				End If
			End Set
		End Property


		Public Property Visible() As Boolean
			Get
				Return m_Visible
			End Get
			Set(value As Boolean)
				' Ring results are updated before listeners hear of the change.
				If Me.m_Visible <> value Then
					m_Visible = value
					SetEvaluationVisibility(m_Visible)
					OnPropertyChanged(PI_VISIBLE)
				End If
			End Set
		End Property


		'---------------------------------------------------------------------------------------------------------
#End Region

#Region "INotifyPropertyChanged"

		Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

		Public Sub OnPropertyChanged(ByVal str As String)
			RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
		End Sub

#End Region

#Region "IClonable Members"

		''' <summary>The evaluation as JSON: its data package written with every value.</summary>
		Public Shared Function Serialize(evaluation As BlockModelEvaluationRings) As String
			' These settings write default and null values too, so the JSON carries every field.
			Return UUBase.Common.Serialization.JSONHelper.Serialize(Global.Aegis.Serialization.BlockModelEvaluationRingsDP.GetDataPackage(evaluation), UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues())
		End Function

		''' <summary>The evaluation read back from Serialize's JSON, attached to the scenario.</summary>
		Public Shared Function Deserialize(json As String, scenario As Scenario) As BlockModelEvaluationRings
			Return Global.Aegis.Serialization.BlockModelEvaluationRingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Global.Aegis.Serialization.BlockModelEvaluationRingsDP)(json), scenario)
		End Function

		Public Overloads Function Clone(Optional scenario As Scenario = Nothing) As BlockModelEvaluationRings
			' Without a scenario argument, the copy attaches to the same scenario as the original.
			Dim assigningScenario As Scenario = If(scenario Is Nothing, Me.ParentScenario, scenario)
			Return BlockModelEvaluationRings.Deserialize(BlockModelEvaluationRings.Serialize(Me), assigningScenario)
		End Function


		Public Overloads Function Clone() As Object Implements ICloneable.Clone
			' The ICloneable route; passing Nothing keeps the current parent scenario.
			Return Clone(Nothing)
		End Function

#End Region

	End Class

	''' <summary>
	''' Singleton class for managing the triangles loading queue
	''' </summary>
	Partial Public Class EvaluationManager
		Inherits System.ComponentModel.BackgroundWorker

		''' <summary>An evaluation against the block model file, working in the given folder; it can be cancelled.</summary>
		Public Sub New(blockModelPath As String, workingFolder As String)
			Me.BlockModelPath = blockModelPath
			Me.WorkingFolder = workingFolder
			' Needed so CancellationPending can become True and OnDoWork can stop the evaluator.
			Me.WorkerSupportsCancellation = True
		End Sub

		''' <summary>Stops the evaluator's process if it still runs.</summary>
		Private Shared Sub KillProcess(proc As Process)
			If Not proc.HasExited Then proc.Kill()
		End Sub

		Private Shared _logger As ILogger ' ao 5219
		''' <summary>
		''' Created on first use and shared by all instances.
		''' </summary>
		Private Shared ReadOnly Property Logger() As ILogger
			Get
				If _logger Is Nothing Then
					_logger = LogManager.GetLogger(Of EvaluationManager)()
				End If
				Return _logger
			End Get
		End Property

		''' <summary>
		''' When False, the mesh writer is given the factor for converting 1 millimetre to metres
		''' (0.001); when True it gets 1.0.
		''' </summary>
		Property IsMetric As Boolean

		''' <summary>
		''' Returns the latest results performed by Attributes and IDs evaluator, indexed by ID and then Attributes
		''' </summary>
		Public Property EvaluationResults As Dictionary(Of Integer, Dictionary(Of String, Double))

		''' <summary>
		''' Overwritten by StartBlockModelEvaluation with its argument, then used for the config
		''' line and for summarising results.
		''' </summary>
		Public Property Attributes As IEnumerable(Of String)
		''' <summary>
		''' The same name goes to the mesh writer, the config file and the results reader, so all
		''' three agree on the ID column.
		''' </summary>
		Public Property TriangleIDFieldName As String
		Public Property BlockModelPath As String

		Property WorkingFolder As String

		''' <summary>
		''' Each read checks WorkingFolder again: an empty value throws ArgumentException and a
		''' missing folder throws IOException. Otherwise it returns WorkingFolder\evaluation.
		''' </summary>
		ReadOnly Property EvaluationFolder As String
			Get
				If String.IsNullOrEmpty(WorkingFolder) Then
					Throw New ArgumentException("WorkingFolder property cannot be null or empty")
				ElseIf Not IO.Directory.Exists(WorkingFolder) Then
					Throw New IO.IOException(String.Format("Given Working Folder {0} does not exist", WorkingFolder))
				End If
				Return System.IO.Path.Combine(WorkingFolder, "evaluation")
			End Get
		End Property

		Private Function StartBlockModelEvaluation(meshes As IEnumerable(Of CADMesh), attributes As IEnumerable(Of String), bench_max_length As Double) As Process
			' Cleared first so a failed run leaves no results from an earlier run.
			EvaluationResults = Nothing

			' check that the meshes and block model file are valid
			If ((meshes Is Nothing) OrElse (meshes.Count = 0)) Then
				Throw New BlockModelEvaluationException("No tringle meshes can be found")
			End If

			Logger.Debug("Reading block model...")

			'create the working/evaluation folder, if exists delete it
			If IO.Directory.Exists(EvaluationFolder) Then
				Logger.Debug(String.Format("Deleting evaluation folder: {0}", EvaluationFolder))
				Dim newName = EvaluationFolder & "_old"
				IO.Directory.Move(EvaluationFolder, newName)
				IO.Directory.Delete(newName, True)
			End If
			IO.Directory.CreateDirectory(EvaluationFolder)  '  Create Evaluation Directory

			' The Rings folder gets the same reset and receives the written mesh files.
			Dim ringsFolder = IO.Path.Combine(WorkingFolder, "Rings")
			If IO.Directory.Exists(ringsFolder) Then
				Logger.Debug(String.Format("Deleting rings folder: {0}", ringsFolder))
				Dim newName = ringsFolder & "_old"
				IO.Directory.Move(ringsFolder, newName)
				IO.Directory.Delete(newName, True)
			End If
			IO.Directory.CreateDirectory(ringsFolder)  '  Create Rings Directory

			EvaluationResults = Nothing

			Me.Attributes = attributes

			'write out the triangles to the evaluation folder with datamine format
			Dim pointFilePath = IO.Path.Combine(ringsFolder, "DesignDrift")
			Logger.Debug("Writing triangles ...")
			Dim writer As New UU_IO.Datamine.Writers.DatamineMeshWriter(pointFilePath, meshes, If(IsMetric, 1.0, UUBase.Common.Math.Units.Length.Convert(1.0, UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Meter))) With {.TriangleIDFieldName = Me.TriangleIDFieldName}
			writer.write()
			' PointFileName goes to triangleVerticesFile and TriangleFileName to
			' triangleIndicesFile in the config below.
			Dim triFilePath = writer.PointFileName
			Dim triHeaderPath = writer.TriangleFileName

			Logger.Debug("Writing configuration file ...")

			' FileMode.Create truncates the file, so the Seek to the end lands at position 0. Each
			' line is "key: value"; for example, attributes Cu and Au give "attributes: Cu, Au".
			Dim configFilePath = IO.Path.Combine(WorkingFolder, "test.run")
			'Write out the config files to the evaluation folder
			Using configFs = New IO.FileStream(configFilePath, IO.FileMode.Create, IO.FileAccess.Write)
				Using configWriter = New IO.StreamWriter(configFs)
					configWriter.BaseStream.Seek(0, IO.SeekOrigin.End)
					configWriter.WriteLine("computationFolder: {0}", WorkingFolder)
					configWriter.WriteLine("outputFolder: {0}", EvaluationFolder)
					configWriter.WriteLine("triangleVerticesFile: {0}", triFilePath)
					configWriter.WriteLine("triangleIndicesFile: {0}", triHeaderPath)
					configWriter.WriteLine("triangleIDField: {0}", TriangleIDFieldName)
					configWriter.WriteLine("blockModelFile: {0}", BlockModelPath)
					configWriter.WriteLine("attributes: {0}", String.Join(", ", Attributes))
					configWriter.WriteLine("sectionSize: {0}", bench_max_length)
					configWriter.Flush()
				End Using
			End Using

			'------------start the application to run the evaluation -- Pass the config file in
			Dim appFileName = IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "DriftThicknessEvaluator.exe")
			If Not IO.File.Exists(appFileName) Then
				Throw New IO.FileNotFoundException(String.Format("Evaluator application {0} could not be found", appFileName))
			End If
			' Prepare the process to run
			Dim startInfo As New ProcessStartInfo
			startInfo.UseShellExecute = True
			startInfo.FileName = appFileName

			'Command line is the config file
			startInfo.Arguments = """" & configFilePath & """"
			startInfo.WindowStyle = ProcessWindowStyle.Hidden

			Logger.Debug("Starting evaluator...")
			' Returns as soon as the process starts; OnDoWork does the waiting.
			Return Process.Start(startInfo)
		End Function


		''' <summary>
		''' e.Argument must be a Tuple of meshes, attribute names and section size. A Nothing
		''' argument ends the work with no result.
		''' </summary>
		Protected Overrides Sub OnDoWork(e As System.ComponentModel.DoWorkEventArgs)

			MyBase.OnDoWork(e)

			If e.Argument Is Nothing Then
				Exit Sub
			End If

			Dim args = DirectCast(e.Argument, Tuple(Of IEnumerable(Of CADMesh), IEnumerable(Of String), Double))

			Logger.Debug("Starting evaluator...")

			Try
				' Polls every 100 ms. On cancellation it kills the evaluator and returns with
				' e.Result unset; the Using block releases the process handle either way.
				Using proc = StartBlockModelEvaluation(args.Item1, args.Item2, args.Item3)

				' wait for the process to be done
				While Not proc.HasExited()
					If CancellationPending Then
						Logger.Debug("Background process was aborted while block model evaluator was running")
						KillProcess(proc)
						Return
					End If
					System.Threading.Thread.Sleep(100)
				End While
				End Using

				' Results exist only if the evaluator wrote ResultsSummary.csv into the evaluation
				' folder. Summarize turns the rows into ID → attribute → value.
				Dim results_file = IO.Path.Combine(EvaluationFolder, "ResultsSummary.csv")
				If (IO.File.Exists(results_file)) Then
					Logger.Debug("Block model evaluator is done. Getting ranges from result summary file")
					Dim reader = New UU_IO.Datamine.Readers.DatamineResultsFileReader(results_file)
					reader.Read(TriangleIDFieldName)
					EvaluationResults = reader.Results.Summarize(Attributes)
				Else
					Logger.Debug("Block model evaluator did not produce any result, exited with exit code ")
					' A run with no summary file is reported as a failure rather than an empty
					' result.
					Throw New BlockModelEvaluationException("Block model evaluator did not produce any result")
				End If

				e.Result = EvaluationResults
			Catch ex As Exception
				Logger.Error(ex.ToString())
				' Rethrown after logging, so BackgroundWorker passes it to RunWorkerCompleted as
				' e.Error.
				Throw
			End Try
		End Sub

		''' <summary>
		''' Exception triggered when evaluation fails
		''' </summary>
		Public Class BlockModelEvaluationException
			Inherits Exception

			Public Sub New(message As String)
				MyBase.New(message)
			End Sub
			Public Sub New(message As String, inner_exception As Exception)
				MyBase.New(message, inner_exception)
			End Sub
		End Class

		''' <summary>
		''' Derives from BlockModelEvaluationException, so a handler for that type also catches this
		''' one.
		''' </summary>
		Public Class BlockModeEvaluationTimeoutException
			Inherits BlockModelEvaluationException

			Public Sub New(message As String)
				MyBase.New(message)
			End Sub
			Public Sub New(message As String, inner_exception As Exception)
				MyBase.New(message, inner_exception)
			End Sub
		End Class

	End Class


End Namespace
