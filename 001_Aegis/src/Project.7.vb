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
    Private m_IsViewCentredOverProject As Boolean
    Private m_IsTimeViewupdated As Boolean
    Private m_IsLegendInitialised As Boolean
    Private m_ProcessesRecalcBeforeReportFlag As Boolean
    Private m_IsReportViewUpdated As Boolean
    Private m_ScenarioEnableDisableFlags As System.Collections.Generic.Dictionary(Of String, Boolean)
    Private m_Header As ProjectHeader
    Private m_Path_N As AegisPath
    Private m_Path_AC As AegisPath
    Private m_Path_BC As AegisPath
    Private m_DrillDirectionType As Project.DrillDirectionType
    Private m_CustomDrillDirectionAngleValues As UUBase.Common.Core.CustomDrillDirectionAngleValues
    Private m_BlastPatternWasLoaded As Boolean
    Private m_CADMeshes As ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh)
    Private m_CADPlanes As ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADPlane)
    Private m_CADPaths As ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADLinearPath)
    Private m_PointAssets As ObservableCollectionWithElementPropertyChanged(Of calmeZo.Aegis.UI.Assets.PointAsset)
    Private m_CADEntities As ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADEntity)
    Private m_ProjectTreeRoot As ProjectTree.NodeClass.ProjectTreeRoot
    Private m_Rock As UUBase.Common.Core.Rock
    Private m_WastePile As UUBase.Common.Core.Rock
    Private m_MaxBlastDistance As Double
    Private m_MaxCADStopesLayer As Double
    Private m_StopeLayoutParameters As UUBase.RingGeneration.StopeLayoutParameters
    Private m_DrillingParameters As UUBase.RingGeneration.DrillingParameters
    Private m_LoadingParameters As UUBase.RingGeneration.LoadingParameters
    Private m_PrimingParameters As UUBase.RingGeneration.PrimingParameters
    Private m_TimingParameters As UUBase.RingGeneration.TimingParameters
    Private m_SequencingParameters As UUBase.RingGeneration.SequencingParameters
    Private m_HiddenMesh As AegisMesh
    Private m_SequentialNamingConvention As UUBase.Common.Names.SequentialNamingConvention
    Private m_RingNamingConvention As UUBase.Common.Names.RingNamingConvention
    Private m_BinaryReports As System.Collections.ObjectModel.ObservableCollection(Of BinaryReport)

    Private m_LansarenUsername As String
    Private m_LansarenSite As String
    Private m_LansarenProjectUUID As String
    Private m_MineUrl As String
    Private m_Legend As UUBase.Common.Core.Legend
    Private m_ScalarFieldEntity As ScalarFieldEntity

    ' Comparisons

    ' Environmental settings such as the default drill rig and explosive.
    Private m_DrillRig As UUBase.Common.Core.DrillRig
    Private m_Explosive As UUBase.Common.Core.Explosive
    Private m_Primer As UUBase.Common.Core.Primer
    Private m_Detonator As UUBase.Common.Core.Detonator

    Shared PROJECT_MAJOR_MINOR_VERSION As Int32
    Private m_AegisVersion As String

    Private ReadOnly m_FileVersionMap As Dictionary(Of Int32, Int32)
#End Region

#Region "Loading"
    Private Sub ReadProject(input As Stream)
        Dim loadException As Exception = Nothing
        Dim reports As New List(Of Report)
        Dim index As Integer

        Try
            Dim currentVersion As Integer = DictionaryHelpers.RetrieveValueFromSparseDictionary(Of Integer)(m_FileVersionMap, 1000)
            Dim reader As New BinaryReader(input)
            Dim fileVersion As Integer = reader.ReadInt32()

            If fileVersion >= 27 Then
                PROJECT_MAJOR_MINOR_VERSION = reader.ReadInt32()
            End If
            If fileVersion >= 29 Then
                m_AegisVersion = reader.ReadString()
            End If
            If fileVersion < 7 Then
                Throw New Exception("")
            End If

            calmeZo.Aegis.Base.Versions.Releases.CheckForFutureReleaseOfAegis(PROJECT_MAJOR_MINOR_VERSION, m_AegisVersion)
            VersionHelpers.CheckVersion(currentVersion, fileVersion, "")

            m_BlastPatternWasLoaded = reader.ReadBoolean()
            If fileVersion < 18 Then
                reader.ReadBoolean()
            End If

            For i As Integer = 1 To reader.ReadInt32()
                m_CADMeshes.Add(New AegisMesh(input))
            Next

            If reader.ReadBoolean() Then
                Dim deprecatedEntity As New ReferenceLineAndPlaneEntity_DEPRECATED(input)
            End If

            m_Header = New ProjectHeader(input)

            If reader.ReadBoolean() Then
                m_Mine = New UUBase.Common.Core.Mine(input)
            End If

            If fileVersion >= 14 Then
                If reader.ReadBoolean() Then
                    m_DrillRig = New UUBase.Common.Core.DrillRig(input)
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
                m_DrillRig = Nothing
            End If

            m_MaxCADStopesLayer = reader.ReadDouble()

            If reader.ReadBoolean() Then
                m_Rock = New UUBase.Common.Core.Rock(input)
            End If
            If reader.ReadBoolean() Then
                m_WastePile = New UUBase.Common.Core.Rock(input)
            End If
            If reader.ReadBoolean() Then
                m_Explosive = New UUBase.Common.Core.Explosive(input)
            End If

            m_MaxBlastDistance = reader.ReadDouble()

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

            If fileVersion < 17 AndAlso reader.ReadBoolean() Then
                reader.ReadInt32()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
                reader.ReadDouble()
            End If

            If fileVersion < 16 AndAlso reader.ReadBoolean() Then
                Throw New Exception("")
            End If

            If reader.ReadBoolean() Then
                m_StopeLayoutParameters = New UUBase.RingGeneration.StopeLayoutParameters(input)
            End If
            If reader.ReadBoolean() Then
                m_DrillingParameters = New UUBase.RingGeneration.DrillingParameters(input)
            End If
            If reader.ReadBoolean() Then
                m_LoadingParameters = New UUBase.RingGeneration.LoadingParameters(input)
            End If
            If reader.ReadBoolean() Then
                m_PrimingParameters = New UUBase.RingGeneration.PrimingParameters(input)
            End If
            If reader.ReadBoolean() Then
                m_TimingParameters = New UUBase.RingGeneration.TimingParameters(input)
            End If

            m_Scenarios.Clear()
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
                m_Scenarios.Add(loadedScenario)

                For Each currentRingSet As RingSet In loadedScenario.RingSets
                    index = reader.ReadInt32()
                    If index = -2 Then
                        currentRingSet.StopeOutline = New AegisMesh(input)
                    ElseIf index <> -1 Then
                        currentRingSet.StopeOutline = DirectCast(m_CADMeshes(index), AegisMesh)
                    End If
                Next

                If fileVersion >= 9 And fileVersion <= 14 Then
                    For Each currentBlast As Blast In loadedScenario.Blasts
                        index = reader.ReadInt32()
                        If index = -2 Then
                            currentBlast.BreakMesh = New AegisMesh(input)
                        ElseIf index <> -1 Then
                            currentBlast.BreakMesh = DirectCast(m_CADMeshes(index), AegisMesh)
                        End If
                    Next
                End If

                If fileVersion >= 20 Then
                    If m_ScenarioEnableDisableFlags.ContainsKey(loadedScenario.ID) Then
                        m_ScenarioEnableDisableFlags(loadedScenario.ID) = reader.ReadBoolean()
                    Else
                        m_ScenarioEnableDisableFlags.Add(loadedScenario.ID, reader.ReadBoolean())
                    End If
                End If
            Next

            ActiveScenario = m_Scenarios(reader.ReadInt32())

            If reader.ReadBoolean() Then
                reader.ReadInt32()
                reader.ReadString()
                reader.ReadString()
                reader.ReadInt32()
            End If

            index = reader.ReadInt32()
            If index >= 0 Then
                m_HiddenMesh = DirectCast(m_CADMeshes(index), AegisMesh)
            End If

            Dim pathCount As Integer = reader.ReadInt32()
            Dim paths As New List(Of AegisPath)
            For i As Integer = 1 To pathCount
                Dim loadedPath As New AegisPath(input)
                paths.Add(loadedPath)
                m_CADPaths.Add(loadedPath)
            Next

            index = reader.ReadInt32()
            If index >= 0 AndAlso index < paths.Count Then
                m_Path_N = paths(index)
            End If
            index = reader.ReadInt32()
            If index >= 0 AndAlso index < paths.Count Then
                m_Path_AC = paths(index)
            End If
            If fileVersion >= 20 Then
                index = reader.ReadInt32()
                If index >= 0 AndAlso index < paths.Count Then
                    m_Path_BC = paths(index)
                End If
            End If

            If fileVersion >= 8 AndAlso reader.ReadBoolean() Then
                m_SequencingParameters = New UUBase.RingGeneration.SequencingParameters(input)
            End If

            If fileVersion >= 10 Then
                index = reader.ReadInt32()
                If index <> -1 Then
                    ActiveScenario = m_Scenarios(index)
                End If
            End If

            If fileVersion >= 11 Then
                If reader.ReadBoolean() Then
                    m_Primer = New UUBase.Common.Core.Primer(input)
                End If
                If reader.ReadBoolean() Then
                    m_Detonator = New UUBase.Common.Core.Detonator(input)
                End If
            End If

            If fileVersion >= 12 Then
                If reader.ReadBoolean() Then
                    m_SequentialNamingConvention = New UUBase.Common.Names.SequentialNamingConvention(input)
                End If
                If reader.ReadBoolean() Then
                    m_RingNamingConvention = New UUBase.Common.Names.RingNamingConvention(New UUBase.Common.Names.SequentialNamingConvention(input))
                End If
            End If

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
                m_DrillDirectionType = CType(reader.ReadInt32(), Project.DrillDirectionType)
            End If

            If fileVersion >= 19 AndAlso reader.ReadBoolean() Then
                m_CustomDrillDirectionAngleValues = New UUBase.Common.Core.CustomDrillDirectionAngleValues() With {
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
                    m_BlockModel = New UUBase.Common.Core.BlockModel(input)
                End If
                If reader.ReadBoolean() Then
                    m_Legend = New UUBase.Common.Core.Legend(input)
                End If
            End If

            If fileVersion >= 21 Then
                If reader.ReadBoolean() Then
                    m_BlockModelDisplayParameters = New UUBase.Common.Core.BlockModelDisplayParameters(input)
                    AddHandler m_BlockModelDisplayParameters.PropertyChanged, AddressOf BlockModelDisplayParameters_PropertyChanged
                End If
                If reader.ReadBoolean() Then
                    m_BlockModelEntity = New BlockModelEntity(m_BlockModel, m_Legend, m_BlockModelDisplayParameters.BlockModelField)
                    m_BlockModelEntity.Read(input)
                    m_CADEntities.Add(m_BlockModelEntity)
                End If
                If reader.ReadBoolean() Then
                    m_ScalarFieldEntity = New ScalarFieldEntity(input)
                End If
            End If

            If fileVersion >= 22 Then
                For i As Integer = 1 To reader.ReadInt32()
                    Dim newComparison As New Comparison("")

                    Dim scenarioIndex As Integer = reader.ReadInt32()
                    If scenarioIndex = -1 Then
                        scenarioIndex = 0
                    End If
                    Dim comparedScenario As Scenario = m_Scenarios(scenarioIndex)
                    Dim leftBlastCount As Integer = reader.ReadInt32()
                    Dim blasts As New List(Of Blast)
                    For j As Integer = 1 To leftBlastCount
                        blasts.Add(comparedScenario.Blasts(reader.ReadInt32()))
                    Next
                    newComparison.LeftBlasts = blasts.ToArray()

                    scenarioIndex = reader.ReadInt32()
                    If scenarioIndex = -1 Then
                        scenarioIndex = 0
                    End If
                    comparedScenario = m_Scenarios(scenarioIndex)
                    Dim rightBlastCount As Integer = reader.ReadInt32()
                    blasts = New List(Of Blast)
                    For j As Integer = 1 To rightBlastCount
                        blasts.Add(comparedScenario.Blasts(reader.ReadInt32()))
                    Next
                    newComparison.RightBlasts = blasts.ToArray()

                    newComparison.Project = Me
                    newComparison.Read(input)
                    m_Comparisons.Add(newComparison)
                Next
            End If

            If fileVersion >= 24 Then
                Dim displaySettingsPackage As Aegis.Serialization.ProjectDisplaySettingsDP = JSONHelper.Deserialize(Of Aegis.Serialization.ProjectDisplaySettingsDP)(reader.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings())
                DisplaySettings = Aegis.Serialization.ProjectDisplaySettingsDP.LoadFromDataPackage(displaySettingsPackage)
                If fileVersion < 25 Then
                    DisplaySettings.TimingManager.Load(TimingManagerSettings.DefaultValue())
                End If
            End If

            If reports IsNot Nothing AndAlso reports.Count > 0 Then
                m_BinaryReports = BinaryReport.ConvertReportsToBinaryReports(reports)
                reports.DisposeItemsAndClearList()
            End If

            If fileVersion >= 25 Then
                For i As Integer = 1 To reader.ReadInt32()
                    m_BinaryReports.Add(New BinaryReport(input))
                Next
            End If

            If fileVersion >= 26 Then
                For i As Integer = 1 To reader.ReadInt32()
                    Dim loadedPlane As AegisPlane = PlaneSerialization.Deserialize(reader.ReadString())
                    If loadedPlane IsNot Nothing Then
                        m_CADPlanes.Add(loadedPlane)
                    End If
                Next
            End If

            If fileVersion >= 28 Then
                LansarenUsername = reader.ReadString()
                LansarenSite = reader.ReadInt32()
            End If

            If fileVersion >= 31 Then
                For i As Integer = 1 To reader.ReadInt32()
                    Dim loadedPointAsset As calmeZo.Aegis.UI.Assets.PointAsset = PointAssetDataPackage.LoadFromDataPackage(JSONHelper.Deserialize(Of PointAssetDataPackage)(reader.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings()))
                    If loadedPointAsset IsNot Nothing Then
                        m_PointAssets.Add(loadedPointAsset)
                    End If
                Next
            End If

            If loadException IsNot Nothing Then
                Throw New LoadingException(Of Project)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Project), loadException)
            End If

        Catch ex As Exception When TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is LoadingException(Of Project)
            Throw New LoadingException(Of Project)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Project), loadException)
        Catch ex As Exception
            Throw
        Finally
            m_ProjectTreeRoot = Nothing
            If Not Scenarios.Contains(ActiveScenario) Then
                If Scenarios.Count = 0 Then
                    Scenarios.Add(New Scenario(Scenario.DEFAULT_PREFIX))
                End If
                ActiveScenario = Scenarios.First()
            End If
        End Try
    End Sub
#End Region

End Class
