' Holds one mining plan: its ring sets, blasts, reports, applied costs, comments, block model
' evaluation and custom variables, and saves and loads all of them in a versioned binary layout.
' Adding or removing ring sets, and switching the active blast, adds and removes the matching CAD
' entities in the owning Project. LoadFromStream must read fields in exactly the order
' WriteToStream writes them, with version checks for older files. It keeps going past child load
' errors and always normalizes the result afterwards. Clone writes the scenario to memory and
' reads it back. The IExportable methods flatten ring sets into lists of holes, collars, toes,
' pivots, rings and reference lines.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports Aegis.UIInterfaces
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Colors
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Serialization
Imports UUBase.Extensions

'' <summary>
'' The Scenario represents a user's plan for potentially multiple blasts, with varying charging, powder factors, or mining methods.
'' It contains RingSets and 1 or more Blasts.
'' </summary>
Partial Public Class Scenario
    Implements INotifyPropertyChanged, ICoreEntity, ICloneable, IExportable, IBinaryReportsCollection
    ''' <summary>
    ''' Shared and writable, read from the UI string resources; the parameterless constructor uses
    ''' it as the new scenario's ID.
    ''' </summary>
    Public Shared DEFAULT_PREFIX As String = My.Resources.UI_Strings.str_Scenario

    ''' <summary>A scenario under the default name.</summary>
    Public Sub New()
        Me.New(DEFAULT_PREFIX)
    End Sub

    ''' <summary>An empty scenario: no ring sets, blasts or reports yet.</summary>
    Public Sub New(id As String)
        ' Initialize must run first because it creates the collections and hooks the ring-set
        ' handler that assignments and loading depend on.
        Initialize()
        _id = id
    End Sub

    ''' <summary>Reads a scenario written by WriteToStream.</summary>
    ''' <exception cref="LoadingException"></exception>
    Public Sub New(inputStream As Stream)
        Initialize()
        ' On a partial load this throws LoadingException(Of Scenario), which carries this
        ' half-built instance.
        LoadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' Called by every constructor. _project is still Nothing at this point, so ring sets added
    ''' while loading set their Scenario link but put nothing into any CAD entity list.
    ''' </summary>
    Private Sub Initialize()
        _colorWheel = New ColorWheel()
        _ringSets = New ObservableCollectionWithElementPropertyChanged(Of RingSet)
        ' Hooked before any ring set is added, so every later add or remove keeps each set's
        ' Scenario link and the project's CAD entities in step.
        AddHandler _ringSets.CollectionChanged, AddressOf RingSets_CollectionChanged
        _blasts = New BlastCollection(Me)
        _binaryReports = New ObservableCollection(Of BinaryReport)
    End Sub

    Private _colorWheel As ColorWheel
    Private _project As Project
    Public Const PI_PROJECT_REFERENCE As String = "Project"
    Public Property Project As Project
        Get
            Return _project
        End Get
        Set(value As Project)
            ' Reference check only. This setter moves no entities; the CAD syncing in
            ' RingSets_CollectionChanged and ActiveBlast reads _project at the moment it runs.
            If _project Is value Then Exit Property

            _project = value
            OnPropertyChanged("Project")
        End Set
    End Property

    Private _id As String
    Public Const PI_ID As String = "Id"
    Public Property ID As String Implements ICoreEntity.ID
        Get
            Return _id
        End Get
        Set(value As String)
            ' String.Equals accepts Nothing on either side, so changing from or to Nothing also
            ' raises the event.
            If String.Equals(_id, value) Then Exit Property
            _id = value
            OnPropertyChanged("ID")
        End Set
    End Property

    Private _activeRingSet As RingSet

    Public Const PI_ACTIVE_RINGSET As String = "ActiveRingSet"
    Public Property ActiveRingSet As RingSet
        Get
            Return _activeRingSet
        End Get
        Set(value As RingSet)
            ' Any RingSet is accepted, even one not in RingSets; WriteToStream then stores its
            ' IndexOf result, which is -1 for such a set.
            If _activeRingSet Is value Then Exit Property
            _activeRingSet = value

            OnPropertyChanged("ActiveRingSet")
        End Set
    End Property

    Private _ringSets As ObservableCollectionWithElementPropertyChanged(Of RingSet)
    Public Const PI_RING_SETS As String = "RingSets"
    Public ReadOnly Property RingSets As ObservableCollectionWithElementPropertyChanged(Of RingSet)
        Get
            Return _ringSets
        End Get
    End Property

    Private _blasts As BlastCollection
    Public Const PI_BLASTS As String = "Blasts"
    Public ReadOnly Property Blasts As BlastCollection
        Get
            Return _blasts
        End Get
    End Property

    Private _activeBlast As Blast
    Public Const PI_ACTIVE_BLAST As String = "ActiveBlast"
    Public Property ActiveBlast As Blast
        Get
            Return _activeBlast
        End Get
        Set(value As Blast)
            ' Swaps which blast's Field is in the project's CADEntities, but only when this
            ' scenario is the project's ActiveScenario. For example, switching from blast A to B
            ' removes A.Field and adds B.Field. LoadFromStream assigns _activeBlast directly and
            ' so skips this step.
            If _activeBlast Is value Then Exit Property
            If _activeBlast IsNot Nothing AndAlso _activeBlast.Field IsNot Nothing AndAlso _project IsNot Nothing Then
                If _project.ActiveScenario Is Me Then
                    _project.CADEntities.Remove(_activeBlast.Field)
                End If
            End If
            _activeBlast = value

            If _activeBlast IsNot Nothing AndAlso _activeBlast.Field IsNot Nothing AndAlso _project IsNot Nothing Then
                If _project.ActiveScenario Is Me Then
                    _project.CADEntities.Add(_activeBlast.Field)
                End If
            End If

            OnPropertyChanged("ActiveBlast")
        End Set
    End Property

    Private _blockModelEvaluation As BlockModelEvaluation.BlockModelEvaluationRings
    Public Const PI_BLOCK_MODEL_EVALUATION As String = "BlockModelEvaluation"
    Public Property BlockModelEvaluation As BlockModelEvaluation.BlockModelEvaluationRings
        Get
            Return _blockModelEvaluation
        End Get
        Set(value As BlockModelEvaluation.BlockModelEvaluationRings)
            ' Keeps the evaluation's ParentScenario back-reference in step: the old evaluation is
            ' detached before the new one is attached to this scenario.
            If value Is _blockModelEvaluation Then Exit Property

            If _blockModelEvaluation IsNot Nothing Then
                _blockModelEvaluation.ParentScenario = Nothing
            End If

            _blockModelEvaluation = value
            If _blockModelEvaluation IsNot Nothing Then
                _blockModelEvaluation.ParentScenario = Me
            End If

            OnPropertyChanged("BlockModelEvaluation")
        End Set
    End Property

    Private _binaryReports As ObservableCollection(Of BinaryReport)
    Public ReadOnly Property BinaryReports As ObservableCollection(Of BinaryReport) Implements IBinaryReportsCollection.BinaryReports
        Get
            Return _binaryReports
        End Get
    End Property

    Private _costsApplied As ScenarioCosts
    Public Const PI_COSTS_APPLIED As String = "CostsApplied"
    Public Property CostsApplied As ScenarioCosts
        Get
            Return _costsApplied
        End Get
        Set(value As ScenarioCosts)
            ' The shared Object.Equals handles Nothing and then defers to ScenarioCosts' own
            ' Equals, so an equal but distinct object raises no change notification.
            If Equals(value, _costsApplied) Then Exit Property
            _costsApplied = value
            OnPropertyChanged("CostsApplied")
        End Set
    End Property

    Private _comments As String
    Public Const PI_COMMENTS As String = "Comments"
    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            If String.Equals(_comments, value) Then Exit Property
            _comments = value
            OnPropertyChanged("Comments")
        End Set
    End Property

    ''' <summary>
    ''' Sparse map read through DictionaryHelpers.RetrieveValueFromSparseDictionary: with key 1000
    ''' when loading, and with the requested version when writing. Its only stored value is 12, the
    ''' newest format LoadFromStream handles.
    ''' </summary>
    Private ReadOnly _fileVersions As New Dictionary(Of Integer, Integer) From {{71, 12}}

    ''' <summary>
    ''' Ring sets are taken in or dropped whole. A removed set loses its Scenario link, its entities
    ''' leave the project's CAD list, and it stops being active. An added set links back to this
    ''' scenario and its entities join the CAD list. An event with neither list changes nothing.
    ''' </summary>
    Private Sub RingSets_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then ' Remove the entire ringset at once; don't add them to Undo
            For Each set_ As RingSet In e.OldItems
                set_.Scenario = Nothing
                For Each e_rent As RingEntity In set_.RingEntities
                    If _project IsNot Nothing Then
                        _project.CADEntities.Remove(e_rent)
                    End If
                Next
                ' Make sure the ring set is not active
                If set_ Is ActiveRingSet Then
                    ' Set through the property, so listeners get a PropertyChanged for
                    ' ActiveRingSet.
                    ActiveRingSet = Nothing
                End If
            Next
        End If
        If e.NewItems IsNot Nothing Then ' Add entire ringset at once; don't add them to Undo
            For Each set_ As RingSet In e.NewItems
                set_.Scenario = Me
                For Each e_rent As RingEntity In set_.RingEntities
                    If _project IsNot Nothing Then
                        _project.CADEntities.Add(e_rent)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' For every ring entity that still has a deprecated volume mesh, builds a RingMeshResults from
    ''' the mesh, its color, its visibility and its stored evaluation figures, then clears the three
    ''' deprecated fields. It runs in LoadFromStream's Finally, after any format-11 evaluation has
    ''' been read, so recovered meshes are appended to that evaluation or placed in a new one.
    ''' </summary>
    Private Sub ConvertDeprecatedVolumeMeshes()
        ' Save any volume meshes for recreation as a rings-only evaluation
        Dim meshes As List(Of RingMeshResults)

        meshes = New List(Of RingMeshResults)
        For Each set_ As RingSet In RingSets
            For Each e_rent As RingEntity In set_.RingEntities
                If e_rent.VolumeMesh_DEPRECATED IsNot Nothing Then
                    ' When no evaluation results were stored, a default MeshEvaluationResults
                    ' supplies the volume, tonnage, density and attributes.
                    Dim evals As BlockModelEvaluation.MeshEvaluationResults = If(e_rent.VolumeMeshEvaluationResults_DEPRECATED Is Nothing, New BlockModelEvaluation.MeshEvaluationResults(), e_rent.VolumeMeshEvaluationResults_DEPRECATED)
                    Dim resultsObj As MeshResults = New MeshResults(e_rent.VolumeMesh_DEPRECATED, evals.Volume, evals.Tonnage, evals.Density, evals.Attributes)
                    Dim newRmr As RingMeshResults = New RingMeshResults(e_rent.Ring, e_rent.VolumeMeshColor_DEPRECATED, New List(Of MeshResults) From {resultsObj}, e_rent.VolumeMesh_DEPRECATED.Visible)
                    meshes.Add(newRmr)

                    e_rent.VolumeMesh_DEPRECATED = Nothing
                    e_rent.VolumeMeshColor_DEPRECATED = Nothing
                    e_rent.VolumeMeshEvaluationResults_DEPRECATED = Nothing
                End If
            Next
        Next

        ' An Integer used as a condition: any nonzero count counts as True.
        If meshes.Count Then
            If BlockModelEvaluation Is Nothing Then
                ' Assigning through the property sets the new evaluation's ParentScenario to this
                ' scenario.
                BlockModelEvaluation = New BlockModelEvaluation.BlockModelEvaluationRings(meshes, My.Resources.UI_Strings.str_Recovered_Block_Model_Evaluations, True)
            Else
                For Each meshRes As RingMeshResults In meshes
                    BlockModelEvaluation.Evaluations.Add(meshRes)
                Next
            End If
        End If
    End Sub

    Public Function GetNextBlastColor(Optional colorsToExclude As List(Of Color) = Nothing) As Color
        ' If colorsToExclude is Nothing, the colors already used by the blasts are excluded; an
        ' empty list that is passed in excludes nothing.
        Dim colors As List(Of Color) = If(colorsToExclude, (BlastEnumerableExtensions.GetAllDistinctBlastColors(Blasts.ToList)))
        Return _colorWheel.GetNextNonStaticColor(colors)
    End Function

    ''' <summary>
    ''' Returns all of the holes in this Scenario, including locked ones.
    ''' </summary>
    Public Function GetAllHoles() As List(Of Hole)
        ' Collects each ring's own holes plus, when the ring has a slot, the slot's holes.
        ' Entities without a Ring add nothing.
        Dim holes As New List(Of Hole)
        If RingSets IsNot Nothing Then
            For Each rs As RingSet In RingSets
                For Each re As RingEntity In rs.RingEntities
                    If re.Ring IsNot Nothing Then
                        holes.AddRange(re.Ring.Holes)
                        If re.Ring.Slot IsNot Nothing Then
                            holes.AddRange(re.Ring.Slot.Holes)
                        End If
                    End If
                Next
            Next
        End If
        Return holes
    End Function


    Public ReadOnly Property AllHolesAreLocked As Boolean
        Get
            Dim allholes As List(Of Hole) = GetAllHoles()
            If Not allholes.Any Then
                ' An empty scenario reports False instead of vacuously True. With three holes and
                ' one unlocked, the next line also gives False.
                Return False
            End If
            Return Not allholes.Any(Function(h) Not h.IsLocked)
        End Get
    End Property

    Public ReadOnly Property ContainsLockedHoles As Boolean
        Get
            Dim holes As List(Of Hole) = GetAllHoles()
            ' False when there are no holes at all.
            Return holes.Any(Function(h) h.IsLocked)
        End Get
    End Property

    '' <summary>
    '' Load this scenario from a Stream.
    '' </summary>
    ''' <exception cref="LoadingException"></exception>
    Private Sub LoadFromStream(inputStream As Stream)
        ' The first child error (from a ring set, blast, report or stray field) is kept in
        ' load_exception, and loading continues with the recovered object. Once the whole stream
        ' has been read, that error is wrapped in LoadingException(Of Scenario) together with this
        ' instance.
        Dim load_exception As Exception = Nothing
        Dim reports As List(Of Report) = New List(Of Report)
        Try
            ' Child constructors read straight from inputStream, so this reader and the children
            ' advance through one shared position.
            Dim bin As New BinaryReader(inputStream)

            Dim release_version As Integer = bin.ReadInt32
            ' Checks the file's format number against the value stored for key 1000; the type name
            ' is passed along for messages.
            VersionHelpers.CheckVersion(DictionaryHelpers.RetrieveValueFromSparseDictionary(_fileVersions, 1000), release_version, Me.GetType.Name)

            _id = bin.ReadString()
            Dim num_ringsets As Integer = bin.ReadInt32()
            For i As Integer = 1 To num_ringsets
                Dim set_ As RingSet = Nothing
                Try
                    ' If the set fails to load, its Recovered partial object is used instead, so
                    ' the stream position and the count of sets still match.
                    set_ = New RingSet(inputStream) With {
                        .Scenario = Me
                    }
                Catch ex As LoadingException(Of RingSet)
                    set_ = ex.Recovered
                    set_.Scenario = Me
                    If load_exception Is Nothing Then
                        load_exception = ex
                    End If
                End Try

                Dim toRemove As List(Of RingEntity) = New List(Of RingEntity)()
                For Each e_rent As RingEntity In set_.RingEntities
                    ' Invalid entities are gathered first and removed afterwards, because removing
                    ' items while For Each runs over the same collection would throw. A message
                    ' box is shown for each removed entity during the load.
                    If Not RingEntityAccessors.HasValidCoords(e_rent) Then
                        toRemove.Add(e_rent)
                    End If
                Next

                For Each eRingEntity As RingEntity In toRemove
                    MessageBox.Show(String.Format(My.Resources.UI_Strings.str_The_ring_in_scenario_ringset_was, eRingEntity.Id, ID, set_.ID), My.Resources.UI_Strings.str_Invalid_Ring)
                    set_.RingEntities.Remove(eRingEntity)
                Next

                ' Triggers RingSets_CollectionChanged, which sets the Scenario link again; no CAD
                ' entities are added because _project is Nothing here.
                _ringSets.Add(set_)
            Next

            Dim ringset_index As Integer = bin.ReadInt32()
            ' -1 is written when there is no active ring set; any other value is used directly as
            ' an index into the sets loaded so far.
            If ringset_index >= 0 Then
                ActiveRingSet = _ringSets(ringset_index)
            End If
            ' Files in format 1 have no blast section.
            If release_version >= 2 Then
                Dim num_blasts As Integer = bin.ReadInt32()
                For i As Integer = 1 To num_blasts
                    Dim loadedBlast As Blast = Nothing
                    Try
                        loadedBlast = New Blast(inputStream) With {
                            .Scenario = Me
                        }
                    Catch ex As LoadingException(Of Blast)
                        loadedBlast = ex.Recovered
                        loadedBlast.Scenario = Me
                        If load_exception Is Nothing Then
                            load_exception = ex
                        End If
                    End Try

                    _blasts.Add(loadedBlast)
                Next
            End If
            ' A legacy charge list that is read and thrown away; WriteToStream always writes False
            ' here. For example, with count 3 it reads three doubles and then four
            ' double/double/string triples.
            If bin.ReadBoolean() Then ' Charge list
                bin.ReadInt32() 'num_rings
                Dim count As Integer = bin.ReadInt32()
                For i As Integer = 1 To count
                    bin.ReadDouble()
                Next
                ' This loop runs count + 1 times (0 To count), so it reads one more triple than
                ' the count doubles above. The bounds must match old files exactly for the
                ' following fields to stay aligned.
                For j As Integer = 0 To count
                    bin.ReadDouble()
                    bin.ReadDouble()
                    bin.ReadString()
                Next
            End If

            ' Formats below 5 stored a block model evaluation summary (an Int32 and four doubles),
            ' which is read only to skip it.
            If release_version < 5 Then
                If bin.ReadBoolean() Then ' Block Model Evals
                    bin.ReadInt32() 'num_evals
                    bin.ReadDouble()
                    bin.ReadDouble()
                    bin.ReadDouble()
                    bin.ReadDouble()
                End If
            End If

            ' Legacy Report objects are gathered here and turned into BinaryReports further down,
            ' after the comments field.
            If release_version >= 3 Then
                Dim num_reports As Integer = bin.ReadInt32()
                For i As Integer = 1 To num_reports
                    Dim loadedReport As Report = Nothing
                    Try
                        loadedReport = New Report(inputStream)
                    Catch ex As LoadingException(Of Report)
                        loadedReport = ex.Recovered
                        If load_exception Is Nothing Then
                            load_exception = ex
                        End If
                    End Try

                    If loadedReport IsNot Nothing Then
                        reports.Add(loadedReport)
                    End If
                Next
            End If

            If release_version >= 4 Then
                ' A double that is skipped; WriteToStream fills this slot with 0R.
                bin.ReadDouble()
            End If

            ' Only format 6 has this flag and Blast; the Blast is built just to move the stream
            ' past it and is then discarded.
            If release_version = 6 Then
                'Versions 6 read a Field (CADEntity).
                'We needed to do this because it was incorrectly saved to file
                '---------
                If bin.ReadBoolean() Then
                    Try
                        Dim f As Blast = New Blast(inputStream)
                    Catch ex As LoadingException(Of Blast)
                        If load_exception Is Nothing Then
                            load_exception = ex
                        End If
                    End Try
                End If
                '---------
            ElseIf release_version >= 7 Then
                Dim activeBlastIndex As Integer = bin.ReadInt32()
                If activeBlastIndex >= 0 Then
                    ' Assigned to the field, so the ActiveBlast setter's CAD entity swap and its
                    ' notification do not run during loading.
                    _activeBlast = _blasts(activeBlastIndex)
                End If
            End If
            If release_version >= 8 Then
                If bin.ReadBoolean() Then
                    ' ScenarioCosts reads its own bytes and gets this scenario as its owner.
                    _costsApplied = New ScenarioCosts(inputStream, Me)
                End If
            End If
            If release_version >= 9 Then
                _comments = bin.ReadString()
            End If
            If reports IsNot Nothing AndAlso reports.Count > 0 Then
                ' Replaces the empty collection made in Initialize. The old Report objects are
                ' disposed once they have been converted.
                _binaryReports = BinaryReport.ConvertReportsToBinaryReports(reports)
                reports.DisposeItemsAndClearList()
            End If

            If release_version >= 10 Then
                ' Format 10 reports are appended after any converted legacy reports, so both
                ' sources end up in one collection.
                Dim binaryReportCount As Integer = bin.ReadInt32()
                For i As Integer = 1 To binaryReportCount
                    _binaryReports.Add(New BinaryReport(inputStream))
                Next
            End If

            If release_version >= 11 Then
                If bin.ReadBoolean Then
                    ' Global.Aegis qualifies the type so it is not confused with this class's
                    ' BlockModelEvaluation property. The property setter is used, so
                    ' ParentScenario is set.
                    BlockModelEvaluation = Global.Aegis.BlockModelEvaluation.BlockModelEvaluationRings.Deserialize(bin.ReadString(), Me)
                End If
            End If
            If release_version >= 12 Then
                ' Pairs of name and value strings; Variables creates its list on first use.
                Dim variableCount As Integer = bin.ReadInt32()
                If variableCount > 0 Then
                    For i As Integer = 1 To variableCount
                        Dim variableName As String = bin.ReadString
                        Dim variableValue As String = bin.ReadString
                        Variables.Add(New CustomVariable(variableName, variableValue))
                    Next
                End If
            End If

            If load_exception IsNot Nothing Then
                ' The first Catch filter catches this exception and throws it again as a
                ' LoadingException(Of Scenario) with the same inner error. Because the Finally
                ' block runs before callers see it, they get a normalized partial scenario.
                Throw New LoadingException(Of Scenario)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Scenario, Me.ID), load_exception)
            End If
        Catch ex As Exception When TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is LoadingException(Of Scenario)
            Throw New LoadingException(Of Scenario)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Scenario, Me.ID), load_exception)
        Catch ex As Exception
            ' Any other exception is rethrown unchanged; the Finally block below still runs first.
            Throw
        Finally
            ' Runs after success, recovered errors and unexpected errors alike. It converts
            ' deprecated meshes, chooses the first ring set and blast when none is active, updates
            ' the blasts' charge lists and assigns blast colors if the command allows it.
            ConvertDeprecatedVolumeMeshes()
            'we can recover from having no active ringset, or no active blast
            If ActiveRingSet Is Nothing AndAlso _ringSets IsNot Nothing AndAlso _ringSets.Count > 0 Then
                ActiveRingSet = _ringSets.First
            End If
            If _activeBlast Is Nothing AndAlso _blasts IsNot Nothing AndAlso _blasts.Count > 0 Then
                _activeBlast = _blasts.First
            End If
            ScenarioExtensions.UpdateBlastsChargeList(Me)
            Dim initializeBlastColorsCommand As InitializeBlastColorsCommand = New InitializeBlastColorsCommand({Me}.ToList())
            If initializeBlastColorsCommand.CanExecute Then
                initializeBlastColorsCommand.Execute()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The header number comes from saveAsReleaseVersion, and the same value is passed on to every
    ''' child writer. This method's own fields are always written in the order LoadFromStream reads
    ''' for format 12.
    ''' </summary>
    Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim bin As BinaryWriter
        bin = New BinaryWriter(outputStream)

        Dim rlease_version As Integer
        Try
            ' Any lookup failure, such as a version with no entry, is reported as
            ' VersionToWriteNotSupportedException.
            rlease_version = DictionaryHelpers.RetrieveValueFromSparseDictionary(_fileVersions, saveAsReleaseVersion)
        Catch ex As Exception
            Throw New VersionToWriteNotSupportedException(Me)
        End Try
        bin.Write(rlease_version)

        bin.Write(_id)
        bin.Write(_ringSets.Count)
        For Each set_ As RingSet In _ringSets
            set_.writeToStream(outputStream, saveAsReleaseVersion)
        Next

        ' -1 marks no active ring set, which is what the loader expects.
        bin.Write(If(ActiveRingSet IsNot Nothing, _ringSets.IndexOf(ActiveRingSet), -1))
        bin.Write(_blasts.Count)
        For Each blastItem As Blast In _blasts
            blastItem.WriteToStream(outputStream, saveAsReleaseVersion)
        Next

        'hack: avoid reading in charge list
        ' this didn't work well with the newer 3-band colored charged list stuff
        ' and we tell the user to rebuild it in BlastEvent anyway
        ' but we don't want to delete the ability to save these
        bin.Write(False)

        bin.Flush()
        ' An Int32 0 fills the legacy report count read for formats 3 and up, and 0R fills the
        ' skipped double read for formats 4 and up. Nothing is written for the format-5 evaluation
        ' summary or the format-6 field, so the bytes line up with the format 7 and later reads.
        bin.Write(0)
        bin.Write(0R)
        bin.Flush()

        ' -1 when there is no active blast; on loading, a non-negative value becomes an index into
        ' Blasts.
        bin.Write(If(_activeBlast Is Nothing, -1, _blasts.IndexOf(_activeBlast)))

        bin.Write(_costsApplied IsNot Nothing) ' Had Costs Applied
        If _costsApplied IsNot Nothing Then
            _costsApplied.Write(outputStream, saveAsReleaseVersion)
        End If

        ' Nothing is stored as an empty string, so a loaded scenario's Comments is never Nothing.
        bin.Write(If(_comments Is Nothing, String.Empty, _comments))
        bin.Write(_binaryReports.Count)

        bin.Flush()
        For Each reportItem As BinaryReport In _binaryReports
            reportItem.Write(outputStream, saveAsReleaseVersion)
        Next
        bin.Flush()

        bin.Write(_blockModelEvaluation IsNot Nothing)
        If _blockModelEvaluation IsNot Nothing Then
            ' The evaluation is stored as a single string, which LoadFromStream passes back to
            ' Deserialize.
            bin.Write(Global.Aegis.BlockModelEvaluation.BlockModelEvaluationRings.Serialize(_blockModelEvaluation))
        End If
        ' The count is always written, even when it is zero; that matches the loader's format-12
        ' read. A Nothing value is written as an empty string.
        bin.Write(Variables.Count)
        If Variables.Any() Then
            For Each variable As CustomVariable In Variables
                bin.Write(variable.Name)
                bin.Write(If(variable.Value, String.Empty))
            Next
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return Me.ID
    End Function

    Public Function Clone() As Scenario
        'version 1000 is not an official release, but encapsulates revisions since release 4
        Dim num_blasts_to_recopy_start As Integer
        ' A deep copy made by saving in the most recent format and reading the result back with
        ' the loading constructor. The clone has no Project, and ring entities dropped as invalid
        ' during the reload do not appear in it.
        Dim memory_stream As MemoryStream = New MemoryStream()
        Me.WriteToStream(memory_stream, calmeZo.Aegis.Base.Version.MostRecent)
        memory_stream.Seek(0, SeekOrigin.Begin)

        Dim clonedScenario As Scenario = Nothing
        Try
            clonedScenario = New Scenario(memory_stream)
        Catch ex As LoadingException(Of Scenario)
            Throw ex
        End Try
        ' The last ring-set index. With 3 sets, b runs from 0 to 2, and each cloned set gets the
        ' StopeOutline of the original set at the same position. This relies on the clone's sets
        ' being in the same order.
        num_blasts_to_recopy_start = _ringSets.Count - 1

        For b As Integer = 0 To num_blasts_to_recopy_start

            clonedScenario._ringSets.Item(b).StopeOutline = Me._ringSets.Item(b).StopeOutline
        Next

        Return clonedScenario
    End Function

    Public Function CloneImplementation() As Object Implements ICloneable.Clone
        ' Gives ICloneable the strongly typed Clone.
        Return Clone()
    End Function


#Region "INotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Public, so other code can raise notifications for this scenario. The string is passed
    ''' through as given.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#End Region

    Public Function Name() As String Implements IExportable.Name
        ' For export this is the same as ID.
        Return Me.ID
    End Function

    Public Function GetHoleCollars() As List(Of Tuple(Of Point3, RingEntity, Hole)) Implements IExportable.GetHoleCollars
        Dim returnList As List(Of Tuple(Of Point3, RingEntity, Hole))
        ' Returns Nothing, not an empty list, when there are no ring sets. Entities with no
        ' collars are skipped.
        If ((Me.RingSets Is Nothing) OrElse ((Me.GetRingSetCount = 0))) Then
            returnList = Nothing
        Else
            returnList = New List(Of Tuple(Of Point3, RingEntity, Hole))
            For Each currentSet In Me.RingSets
                For Each r In currentSet.RingEntities
                    Dim holesCollars = RingEntityAccessors.GetAllCollars(r)
                    If holesCollars IsNot Nothing AndAlso holesCollars.Count > 0 Then returnList.AddRange(holesCollars)
                Next
            Next
        End If
        Return returnList
    End Function

    Public Function GetHolePivots() As List(Of Tuple(Of Point3, RingEntity)) Implements IExportable.GetHolePivots
        Dim returnList As List(Of Tuple(Of Point3, RingEntity))
        ' As with collars, this returns Nothing when there are no ring sets. The pivot tuples
        ' carry no Hole.
        If ((Me.RingSets Is Nothing) OrElse ((Me.GetRingSetCount = 0))) Then
            returnList = Nothing
        Else
            returnList = New List(Of Tuple(Of Point3, RingEntity))
            For Each currentSet In Me.RingSets
                For Each r In currentSet.RingEntities
                    Dim holesPivots = RingEntityAccessors.GetAllPivots(r)
                    If holesPivots IsNot Nothing AndAlso holesPivots.Count > 0 Then returnList.AddRange(holesPivots)
                Next
            Next
        End If
        Return returnList
    End Function

    Public Function GetHoles() As List(Of Hole) Implements IExportable.GetHoles
        Dim returnList As List(Of Hole)
        ' Uses each entity's GetHoles and returns Nothing when there are no ring sets.
        ' GetAllHoles, by contrast, always returns a list.
        If ((Me.RingSets Is Nothing) OrElse ((Me.GetRingSetCount = 0))) Then
            returnList = Nothing
        Else
            returnList = New List(Of Hole)
            For Each currentSet In Me.RingSets
                For Each r In currentSet.RingEntities
                    Dim rHoles = r.GetHoles()
                    If rHoles IsNot Nothing AndAlso rHoles.Count > 0 Then returnList.AddRange(rHoles)
                Next
            Next
        End If
        Return returnList
    End Function

    Public Function GetHoleToes() As List(Of Tuple(Of Point3, RingEntity, Hole)) Implements IExportable.GetHoleToes
        Dim returnList As List(Of Tuple(Of Point3, RingEntity, Hole))
        ' Returns Nothing when there are no ring sets; otherwise the toes from every entity are
        ' flattened into one list.
        If ((Me.RingSets Is Nothing) OrElse ((Me.GetRingSetCount = 0))) Then
            returnList = Nothing
        Else
            returnList = New List(Of Tuple(Of Point3, RingEntity, Hole))
            For Each currentSet In Me.RingSets
                For Each r In currentSet.RingEntities
                    Dim holeToes = RingEntityAccessors.GetAllHoleToes(r)
                    If holeToes IsNot Nothing AndAlso holeToes.Count > 0 Then returnList.AddRange(holeToes)
                Next
            Next
        End If
        Return returnList
    End Function

    ''' <summary>
    ''' Return a list of RingEntities
    ''' </summary>
    Public Function GetRings() As List(Of RingEntity) Implements IExportable.GetRings
        ' Returns Nothing when there are no ring sets; sets with no entities add nothing. The list
        ' holds the same RingEntity objects that the sets hold.
        Dim returnList As List(Of RingEntity) = Nothing
        If Me.RingSets IsNot Nothing AndAlso (Me.GetRingSetCount <> 0) Then
            returnList = New List(Of RingEntity)()
            For Each currentSet As RingSet In Me.RingSets
                If currentSet.RingEntities IsNot Nothing AndAlso currentSet.RingEntities.Count <> 0 Then
                    For Each entity As RingEntity In currentSet.RingEntities
                        returnList.Add(entity)
                    Next
                End If
            Next
        End If

        Return returnList
    End Function

    Public Function GetReferenceLines() As List(Of AegisPath) Implements IExportable.GetReferenceLines
        Dim referenceLines As List(Of AegisPath)
        If (Me.RingSets Is Nothing) OrElse (Me.GetRingSetCount = 0) Then
            referenceLines = Nothing
        Else
            referenceLines = New List(Of AegisPath)()
            For Each currentSet In Me.RingSets
                If currentSet.ReferenceLine IsNot Nothing Then
                    ' Side effect: each set's own reference line gets its Tag overwritten with the
                    ' set ID before it is returned.
                    currentSet.ReferenceLine.Tag = currentSet.ID
                    referenceLines.Add(currentSet.ReferenceLine)
                End If
            Next
        End If
        Return referenceLines
    End Function

    ''' <summary>
    ''' Created on first access through Variables. It can therefore be filled by LoadFromStream even
    ''' though Initialize never sets it up.
    ''' </summary>
    Private _variables As List(Of CustomVariable)
    Public ReadOnly Property Variables As List(Of CustomVariable)
        Get
            If _variables Is Nothing Then
                _variables = New List(Of CustomVariable)
            End If
            Return Me._variables
        End Get
    End Property
End Class
