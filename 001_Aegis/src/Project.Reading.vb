Imports Aegis.Serialization
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.Assets
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports Newtonsoft.Json
Imports Serilog
Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Classes
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Names
Imports UUBase.Common.Serialization
Imports UUBase.Extensions
Imports UUBase.RingGeneration
Imports UU_CAD
Imports CalteNor

Partial Public Class Project

#Region "Private fields"
    ''' <summary>
    ''' Restored only from files of version 20 or later. Older files leave them at their default of
    ''' False.
    ''' </summary>
    Private m_IsViewCentredOverProject As Boolean
    Private m_IsTimeViewupdated As Boolean
    Private m_IsLegendInitialised As Boolean
    Private m_ProcessesRecalcBeforeReportFlag As Boolean
    Private m_IsReportViewUpdated As Boolean
    Private m_BlastPatternWasLoaded As Boolean
    ''' <summary>
    ''' Read from files of every version, unlike the flags above.
    ''' </summary>
    Private m_MaxBlastDistance As Double
    Private m_MaxCADStopesLayer As Double

    ''' <summary>
    ''' These four strings are set only when their own flag in the stream is True, so each may stay
    ''' Nothing.
    ''' </summary>
    Private m_LansarenUsername As String
    Private m_LansarenSite As String
    Private m_LansarenProjectUUID As String
    Private m_MineUrl As String

    ' Comparisons

    ' Environmental settings such as the default drill rig and explosive.


#End Region

#Region "Loading"
    ''' <summary>
    ''' Rebuilds the project from input in the exact order the writer laid it down. The BinaryReader
    ''' and the nested constructors read from the same stream, so every step must consume exactly
    ''' what was written, or each later read is misaligned. Blocks are gated by fileVersion. Older
    ''' layouts are read and thrown away to keep the position right. Recoverable scenario and report
    ''' errors are held back until everything else has loaded. After that they are raised as a
    ''' single LoadingException(Of Project).
    ''' </summary>
    Private Sub ReadProject(input As Stream)
        ' Keeps only the first recoverable error. Later ones are dropped, but their recovered
        ' objects are still used.
        Dim loadException As Exception = Nothing
        Dim reports As New List(Of Report)
        ' Reused for every stored index below. -1 means none, -2 means an inline mesh follows, and
        ' other values point into an already loaded list.
        Dim index As Integer

        Try
            ' The expected version is looked up under key 1000 and compared with fileVersion at
            ' the CheckVersion call.
            Dim currentVersion As Integer = DictionaryHelpers.RetrieveValueFromSparseDictionary(Of Integer)(_MemberVersions, 1000)
            Dim reader As New BinaryReader(input)
            Dim fileVersion As Integer = reader.ReadInt32()

            ' The extra version fields exist only in newer files, so they are read before anything
            ' else depends on the layout.
            If fileVersion >= 27 Then
                _AegisFileVersion = reader.ReadInt32()
            End If
            If fileVersion >= 29 Then
                _aegisFileVersionString = reader.ReadString()
            End If
            ' Files older than version 7 are rejected. The plain Exception is neither
            ' EndOfStreamException nor LoadingException, so the last Catch rethrows it unwrapped.
            If fileVersion < 7 Then
                Throw New Exception("")
            End If

            calmeZo.Aegis.Base.Versions.Releases.CheckForFutureReleaseOfAegis(_AegisFileVersion, _aegisFileVersionString)
            VersionHelpers.CheckVersion(currentVersion, fileVersion, "")

            m_BlastPatternWasLoaded = reader.ReadBoolean()
            ' Files before version 18 carry one more boolean, which is read and discarded.
            If fileVersion < 18 Then
                reader.ReadBoolean()
            End If

            ' The upper bound is read once, before the loop. With a count of 0 or less, no mesh is
            ' read. These meshes must load first, because stope outlines, break meshes and the
            ' default outline below refer to them by index.
            For i As Integer = 1 To reader.ReadInt32()
                _CADMeshes.Add(New AegisMesh(input))
            Next

            If reader.ReadBoolean() Then
                ' The deprecated entity is built only to move past its bytes, and then it is
                ' discarded.
                Dim deprecatedEntity As New ReferenceLineAndPlaneEntity_DEPRECATED(input)
            End If

            Header = New ProjectHeader(input)

            If reader.ReadBoolean() Then
                _Mine = ReadCoreEntity(Of UUBase.Common.Core.Mine)(input)
            End If

            ' From version 14 on, the rig is a core entity. Older files store a rig layout that is
            ' read field by field and discarded, so _Drill ends up Nothing.
            If fileVersion >= 14 Then
                If reader.ReadBoolean() Then
                    _Drill = ReadCoreEntity(Of UUBase.Common.Core.DrillRig)(input)
                End If
            ElseIf reader.ReadBoolean() Then
                Dim drillRigVersion As Integer = reader.ReadInt32()
                reader.ReadString()
                For i As Integer = 1 To reader.ReadInt32()
                    reader.ReadDouble()
                Next
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                If drillRigVersion >= 2 Then
                    Call New AngularConverter().Read(input)
                End If
                _Drill = Nothing
            End If

            m_MaxCADStopesLayer = reader.ReadDouble()

            If reader.ReadBoolean() Then
                _Ore = ReadCoreEntity(Of UUBase.Common.Core.Rock)(input)
            End If
            If reader.ReadBoolean() Then
                _HostRock = ReadCoreEntity(Of UUBase.Common.Core.Rock)(input)
            End If
            If reader.ReadBoolean() Then
                _Explosive = ReadCoreEntity(Of UUBase.Common.Core.Explosive)(input)
            End If

            m_MaxBlastDistance = reader.ReadDouble()

            ' This whole optional block is skipped. The second loop runs from 0 and reads
            ' pointCount + 1 triples; with pointCount 3 it reads three doubles and then four
            ' triples.
            If reader.ReadBoolean() Then
                reader.ReadInt32()
                Dim pointCount As Integer = reader.ReadInt32()
                For i As Integer = 1 To pointCount
                    reader.ReadDouble()
                Next
                For i As Integer = 0 To pointCount
                    reader.ReadDouble()
                    reader.ReadDouble()
                    reader.ReadString()
                Next
            End If

            ' Files before version 17 may hold one more block of one Int32 and four doubles, which
            ' is skipped.
            If fileVersion < 17 AndAlso reader.ReadBoolean() Then
                reader.ReadInt32()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
            End If

            ' In files before version 16, a True flag here aborts the load with an unwrapped
            ' Exception.
            If fileVersion < 16 AndAlso reader.ReadBoolean() Then
                Throw New Exception("")
            End If

            If reader.ReadBoolean() Then
                _StopeLayoutParameters = New UUBase.RingGeneration.StopeLayoutParameters(input)
            End If
            If reader.ReadBoolean() Then
                _DrillingParameters = New UUBase.RingGeneration.DrillingParameters(input)
            End If
            If reader.ReadBoolean() Then
                _LoadingParameters = New UUBase.RingGeneration.LoadingParameters(input)
            End If
            If reader.ReadBoolean() Then
                _PrimingParameters = New UUBase.RingGeneration.PrimingParameters(input)
            End If
            If reader.ReadBoolean() Then
                _TimingParameters = New UUBase.RingGeneration.TimingParameters(input)
            End If

            ' Cleared first, so loading into an existing project replaces its scenarios instead of
            ' appending to them.
            _Scenarios.Clear()
            For i As Integer = 1 To reader.ReadInt32()
                Dim loadedScenario As Scenario = Nothing
                Try
                    loadedScenario = New Scenario(input)
                Catch ex As LoadingException(Of Scenario)
                    loadedScenario = ex.Recovered
                    If loadException Is Nothing Then
                        loadException = ex
                    End If
                End Try
                _Scenarios.Add(loadedScenario)

                ' Each ring set reads one index. -2 means an outline mesh follows inline, -1 means
                ' none, and other values index _CADMeshes without a bounds check.
                For Each currentRingSet As RingSet In loadedScenario.RingSets
                    index = reader.ReadInt32()
                    If index = -2 Then
                        currentRingSet.StopeOutline = New AegisMesh(input)
                    ElseIf index <> -1 Then
                        currentRingSet.StopeOutline = DirectCast(_CADMeshes(index), AegisMesh)
                    End If
                Next

                ' Only versions 9 to 14 store break-mesh indices here, using the same -2/-1 rule.
                If fileVersion >= 9 And fileVersion <= 14 Then
                    For Each currentBlast As Blast In loadedScenario.Blasts
                        index = reader.ReadInt32()
                        If index = -2 Then
                            currentBlast.BreakMesh = New AegisMesh(input)
                        ElseIf index <> -1 Then
                            currentBlast.BreakMesh = DirectCast(_CADMeshes(index), AegisMesh)
                        End If
                    Next
                End If

                If fileVersion >= 20 Then
                    ' An ID seen twice overwrites the earlier visibility value instead of adding a
                    ' duplicate key.
                    If m_ScenarioVisibility.ContainsKey(loadedScenario.ID) Then
                        m_ScenarioVisibility(loadedScenario.ID) = reader.ReadBoolean()
                    Else
                        m_ScenarioVisibility.Add(loadedScenario.ID, reader.ReadBoolean())
                    End If
                End If
            Next

            ' Goes through the ActiveScenario setter, so ring-set visibility and the shared CAD
            ' collections are updated at once.
            ActiveScenario = _Scenarios(reader.ReadInt32())

            If reader.ReadBoolean() Then
                reader.ReadInt32()
                reader.ReadString()
                reader.ReadString()
                reader.ReadInt32()
            End If

            ' Only non-negative values are used here, and there is no inline -2 case.
            index = reader.ReadInt32()
            If index >= 0 Then
                _DefaultStopeOutline = DirectCast(_CADMeshes(index), AegisMesh)
            End If

            ' Each path goes both into _CADPaths and into a local list. The three line indices
            ' below refer to the local list.
            Dim pathCount As Integer = reader.ReadInt32()
            Dim paths As New List(Of AegisPath)
            For i As Integer = 1 To pathCount
                Dim loadedPath As New AegisPath(input)
                paths.Add(loadedPath)
                _CADPaths.Add(loadedPath)
            Next

            index = reader.ReadInt32()
            ' These indices are bounds-checked, so a bad value leaves the line unset instead of
            ' throwing.
            If index >= 0 AndAlso index < paths.Count Then
                _ReferenceLine = paths(index)
            End If
            index = reader.ReadInt32()
            If index >= 0 AndAlso index < paths.Count Then
                _TargetLine = paths(index)
            End If
            If fileVersion >= 20 Then
                index = reader.ReadInt32()
                If index >= 0 AndAlso index < paths.Count Then
                    _OffsetLine = paths(index)
                End If
            End If

            If fileVersion >= 8 AndAlso reader.ReadBoolean() Then
                _SequencingParameters = New UUBase.RingGeneration.SequencingParameters(input)
            End If

            ' From version 10 on, a second index can override the scenario chosen above. -1 keeps
            ' the earlier choice.
            If fileVersion >= 10 Then
                index = reader.ReadInt32()
                If index <> -1 Then
                    ActiveScenario = _Scenarios(index)
                End If
            End If

            If fileVersion >= 11 Then
                If reader.ReadBoolean() Then
                    _Primer = ReadCoreEntity(Of UUBase.Common.Core.Primer)(input)
                End If
                If reader.ReadBoolean() Then
                    _Detonator = ReadCoreEntity(Of UUBase.Common.Core.Detonator)(input)
                End If
            End If

            If fileVersion >= 12 Then
                If reader.ReadBoolean() Then
                    _HoleNamingConvention = New UUBase.Common.Names.SequentialNamingConvention(input)
                End If
                If reader.ReadBoolean() Then
                    ' The ring convention is stored as a sequential convention and wrapped on
                    ' read.
                    _RingNamingConvention = New UUBase.Common.Names.RingNamingConvention(New UUBase.Common.Names.SequentialNamingConvention(input))
                End If
            End If

            ' Reports are collected in a local list and turned into binary reports further down,
            ' after display settings load.
            If fileVersion >= 13 Then
                For i As Integer = 1 To reader.ReadInt32()
                    Dim loadedReport As Report = Nothing
                    Try
                        loadedReport = New Report(input)
                    Catch ex As LoadingException(Of Report)
                        loadedReport = ex.Recovered
                        If loadException Is Nothing Then
                            loadException = ex
                        End If
                    End Try
                    reports.Add(loadedReport)
                Next
            End If

            If fileVersion >= 18 Then
                ' The Int32 is cast to the enum without a range check.
                _DrillDirection = CType(reader.ReadInt32(), Project.DrillDirectionType)
            End If

            If fileVersion >= 19 AndAlso reader.ReadBoolean() Then
                ' The initializer members are read in the order written: start angle, flag, end
                ' angle. Reordering them would swap stream fields.
                _CustomDrillDirectionAngle = New UUBase.Common.Core.CustomDrillDirectionAngleValues() With {
                    .StartAngle = reader.ReadDouble(),
                    .UseEndAngle = reader.ReadBoolean(),
                    .EndAngle = reader.ReadDouble()}
            End If

            If fileVersion >= 20 Then
                m_IsViewCentredOverProject = reader.ReadBoolean()
                m_IsTimeViewupdated = reader.ReadBoolean()
                m_IsLegendInitialised = reader.ReadBoolean()
                m_ProcessesRecalcBeforeReportFlag = reader.ReadBoolean()
                m_IsReportViewUpdated = reader.ReadBoolean()
                If reader.ReadBoolean() Then
                    m_LansarenUsername = reader.ReadString()
                End If
                If reader.ReadBoolean() Then
                    m_LansarenSite = reader.ReadString()
                End If
                If reader.ReadBoolean() Then
                    m_LansarenProjectUUID = reader.ReadString()
                End If
                If reader.ReadBoolean() Then
                    m_MineUrl = reader.ReadString()
                End If
                If reader.ReadBoolean() Then
                    _BlockModel = New UUBase.Common.Core.BlockModel(input)
                End If
                If reader.ReadBoolean() Then
                    _Legend = New UUBase.Common.Core.Legend(input)
                End If
            End If

            If fileVersion >= 21 Then
                If reader.ReadBoolean() Then
                    _blockModelDisplayParameters = New UUBase.Common.Core.BlockModelDisplayParameters(input)
                    ' Any later change to the display parameters calls
                    ' ClearBlockModelDisplayOnChange.
                    AddHandler _blockModelDisplayParameters.PropertyChanged, AddressOf ClearBlockModelDisplayOnChange
                End If
                If reader.ReadBoolean() Then
                    ' The entity takes the block model, legend and display field loaded just
                    ' above, then reads its own state, and it is then added to _CADEntities.
                    _blockModelEntity = New BlockModelEntity(_BlockModel, _Legend, _blockModelDisplayParameters.BlockModelField)
                    _blockModelEntity.Read(input)
                    _CADEntities.Add(_blockModelEntity)
                End If
                If reader.ReadBoolean() Then
                    _field = New ScalarFieldEntity(input)
                End If
            End If

            If fileVersion >= 22 Then
                For i As Integer = 1 To reader.ReadInt32()
                    ' Comparisons must come after scenarios, because they refer to scenarios and
                    ' blasts by index.
                    Dim newComparison As New Comparison("")

                    Dim scenarioIndex As Integer = reader.ReadInt32()
                    ' A scenario index of -1 falls back to the first scenario.
                    If scenarioIndex = -1 Then
                        scenarioIndex = 0
                    End If
                    Dim comparedScenario As Scenario = _Scenarios(scenarioIndex)
                    Dim leftBlastCount As Integer = reader.ReadInt32()
                    Dim blasts As New List(Of Blast)
                    For j As Integer = 1 To leftBlastCount
                        ' Blast indices refer to the Blasts of the scenario just chosen, not to a
                        ' project-wide list.
                        blasts.Add(comparedScenario.Blasts(reader.ReadInt32()))
                    Next
                    newComparison.LeftBlasts = blasts.ToArray()

                    scenarioIndex = reader.ReadInt32()
                    If scenarioIndex = -1 Then
                        scenarioIndex = 0
                    End If
                    comparedScenario = _Scenarios(scenarioIndex)
                    Dim rightBlastCount As Integer = reader.ReadInt32()
                    blasts = New List(Of Blast)
                    For j As Integer = 1 To rightBlastCount
                        blasts.Add(comparedScenario.Blasts(reader.ReadInt32()))
                    Next
                    newComparison.RightBlasts = blasts.ToArray()

                    ' Project is assigned before Read, so Read can use the owning project.
                    newComparison.Project = Me
                    newComparison.Read(input)
                    _Comparisons.Add(newComparison)
                Next
            End If

            If fileVersion >= 24 Then
                ' Display settings are stored as a JSON string inside the binary stream.
                Dim displaySettingsPackage As Aegis.Serialization.ProjectDisplaySettingsDP = JSONHelper.Deserialize(Of Aegis.Serialization.ProjectDisplaySettingsDP)(reader.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings())
                DisplaySettings = Aegis.Serialization.ProjectDisplaySettingsDP.LoadFromDataPackage(displaySettingsPackage)
                ' Version 24 files have no timing settings, so defaults are loaded.
                If fileVersion < 25 Then
                    DisplaySettings.TimingManager.Load(TimingManagerSettings.DefaultValue())
                End If
            End If

            ' The converted reports replace _BinaryReports, and then the source reports are
            ' disposed and cleared. Binary reports stored directly (version 25+) are appended
            ' after them.
            If reports IsNot Nothing AndAlso reports.Count > 0 Then
                _BinaryReports = BinaryReport.ConvertReportsToBinaryReports(reports)
                reports.DisposeItemsAndClearList()
            End If

            If fileVersion >= 25 Then
                For i As Integer = 1 To reader.ReadInt32()
                    _BinaryReports.Add(New BinaryReport(input))
                Next
            End If

            If fileVersion >= 26 Then
                For i As Integer = 1 To reader.ReadInt32()
                    ' Each plane is a string. Entries that deserialize to Nothing are skipped
                    ' without breaking the count.
                    Dim loadedPlane As AegisPlane = DeserializeAegisPlane(reader.ReadString())
                    If loadedPlane IsNot Nothing Then
                        _CADPlanes.Add(loadedPlane)
                    End If
                Next
            End If

            If fileVersion >= 28 Then
                LansarenUsername = reader.ReadString()
                LansarenSite = reader.ReadInt32()
            End If

            If fileVersion >= 31 Then
                For i As Integer = 1 To reader.ReadInt32()
                    ' Point assets are JSON strings decoded through a data package. Any that load
                    ' as Nothing are dropped.
                    Dim loadedPointAsset As calmeZo.Aegis.UI.Assets.PointAsset = PointAssetDataPackage.LoadFromDataPackage(JSONHelper.Deserialize(Of PointAssetDataPackage)(reader.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings()))
                    If loadedPointAsset IsNot Nothing Then
                        _PointAssets.Add(loadedPointAsset)
                    End If
                Next
            End If

            ' Runs only after every block has been read, so a partly recovered project is complete
            ' before the error is raised.
            If loadException IsNot Nothing Then
                Throw New LoadingException(Of Project)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Project), loadException)
            End If

        Catch ex As Exception When TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is LoadingException(Of Project)
            ' This also catches the exception thrown just above and wraps it again with the first
            ' recoverable error. A truncated stream is wrapped with the EndOfStreamException
            ' instead.
            Throw New LoadingException(Of Project)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Project), If(TypeOf ex Is EndOfStreamException, ex, loadException))
        Catch ex As Exception
            ' Any other failure goes out unchanged, and the Finally block still runs.
            Throw
        Finally
            ' The Finally block runs on success and on failure. It clears the tree and makes sure
            ' some scenario is active, creating a default one when the list is empty.
            _ProjectTree = Nothing
            If Not Scenarios.Contains(ActiveScenario) Then
                If Scenarios.Count = 0 Then
                    Scenarios.Add(New Scenario(Scenario.DEFAULT_PREFIX))
                End If
                ActiveScenario = Scenarios.First()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>A core entity (mine, rig, rock, explosive, primer, detonator) read as CoreEntity.Write wrote it.</summary>
    Friend Shared Function ReadCoreEntity(Of T As {UUBase.Common.Core.CoreEntity, New})(input As Stream) As T
        ' The New constraint lets the method create T. Read then fills it from the stream at its
        ' current position.
        Dim entity As New T()
        entity.Read(input)
        Return entity
    End Function

End Class
