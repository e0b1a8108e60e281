Imports System.Collections.ObjectModel
Imports System.IO
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Serialization
Imports UUBase.Extensions
Imports Aegis.Extensions

''' <summary>
''' Represents a UU <see cref="Aegis.Blast"/>.
''' </summary>
Partial Public Class Blast
    Inherits UUBase.Common.Core.Blast
    Implements UIInterfaces.IBinaryReportsCollection

#Region " Statics / Constants "

    Public Const ORE_TONNAGE_PROPERTY_IDENTIFIER As String = "OreTonnage"
    Public Const HOST_ROCK_TONNAGE_PROPERTY_IDENTIFIER As String = "HostRockTonnage"
    Public Const TOTAL_TONNAGE_PROPERTY_IDENTIFIER As String = "TotalTonnage"

#End Region

#Region " Properties "

#Region " Constants "

    ''' <summary>
    ''' The highest format this class reads and writes. Raising it needs matching read and write
    ''' blocks.
    ''' </summary>
    Private Const CURRENT_VERSION As Integer = 6

#End Region

#Region " Public properties/members "

    ''' <summary>
    ''' Gets the total tonnage of ore resulting from this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The total tonnage of ore resulting from this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property OreTonnage As Double
        Get
            ' NaN when no ore is defined; it carries on into TotalTonnage and every tonnage
            ' factor. Example: density 2.7 with 100 broken gives 270.
            If Scenario?.Project?.Ore Is Nothing Then
                Return Double.NaN
            Else
                Return Scenario.Project.Ore.Density * OreVolumeBroken
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the total tonnage of host rock resulting from this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The total tonnage of host rock resulting from this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property HostRockTonnage As Double
        Get
            If Scenario IsNot Nothing AndAlso Scenario.Project IsNot Nothing AndAlso Scenario.Project.HostRock IsNot Nothing Then
                Return Scenario.Project.HostRock.Density * HostRockVolumeBroken
            Else
                Return Double.NaN
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the total tonnage resulting from this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The total tonnage resulting from this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property TotalTonnage As Double
        Get
            ' NaN if either part is NaN. Example: ore 270 plus host rock 530 gives 800.
            Return OreTonnage + HostRockTonnage
        End Get
    End Property

    ''' <summary>
    ''' Gets the list of <see cref="Aegis.BinaryReport"/>s currently present in this <see cref="Aegis.Blast"/>.
    ''' </summary>
    Public ReadOnly Property BinaryReports As ObservableCollection(Of BinaryReport) Implements UIInterfaces.IBinaryReportsCollection.BinaryReports
        Get
            Return _binaryReports
        End Get
    End Property
    Private _binaryReports As ObservableCollection(Of BinaryReport)

#Region " Powder factors "

    Public Const VOLUME_POWDER_FACTOR As String = "VolumePowderFactor"
    Public Const TONNAGE_POWDER_FACTOR As String = "TonnagePowderFactor"

    ''' <summary>
    ''' Gets the volume powder factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The volume powder factor for this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property VolumePowderFactor As Double
        Get
            ' Double division: a broken volume of zero gives Infinity, or NaN when the mass is
            ' also zero. Example: mass 500 over volume 250 gives 2.
            Return MassOfExplosives / TotalVolumeBroken
        End Get
    End Property

    ''' <summary>
    ''' Gets the tonnage powder factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The tonnage powder factor for this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property TonnagePowderFactor As Double
        Get
            ' Example: mass 500 over 800 total tonnes gives 0.625.
            Return MassOfExplosives / TotalTonnage
        End Get
    End Property

#End Region

#Region " Powder factors relative to ANFO "

    Public Const VOLUME_POWDER_FACTOR_RELATIVE_TO_ANFO As String = "VolumePowderFactorRelativeToANFO"
    Public Const TONNAGE_POWDER_FACTOR_RELATIVE_TO_ANFO As String = "TonnagePowderFactorRelativeToANFO"

    ''' <summary>
    ''' Gets the volume powder factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The volume powder factor for this <see cref="Aegis.Blast"/></value>
    ''' <remarks>When expressing Relative to Anfo</remarks>
    Public ReadOnly Property VolumePowderFactorRelativeToANFO As Double
        Get
            Return MassOfExplosivesRelativeToAnfo / TotalVolumeBroken
        End Get
    End Property

    ''' <summary>
    ''' Gets the weight powder factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The weight powder factor for this <see cref="Aegis.Blast"/></value>
    Public ReadOnly Property TonnagePowderFactorRelativeToANFO As Double
        Get
            Return MassOfExplosivesRelativeToAnfo / TotalTonnage
        End Get
    End Property

#End Region

#Region " Energy factors "

    Public Const VOLUME_ENERGY_FACTOR As String = "VolumeEnergyFactor"
    Public Const TONNAGE_ENERGY_FACTOR As String = "TonnageEnergyFactor"

    ''' <summary>
    ''' Gets the volume energy factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>volume energy factor for this Blast</value>
    Public ReadOnly Property VolumeEnergyFactor As Double
        Get
            ' Same division rules as the powder factors: zero volume gives Infinity or NaN.
            Return BulkInternalEnergyOfExplosives / TotalVolumeBroken
        End Get
    End Property

    ''' <summary>
    ''' Gets the tonnage energy factor for this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>tonnage energy factor for this Blast</value>
    Public ReadOnly Property TonnageEnergyFactor As Double
        Get
            Return BulkInternalEnergyOfExplosives / TotalTonnage
        End Get
    End Property


#End Region

#End Region

#Region " Attributes "

    Public Const SCENARIO_PROPERTY_IDENTIFIER As String = "Scenario"
    ''' <summary>
    ''' Gets or sets the containing <see cref="Aegis.Scenario"/>.
    ''' </summary>
    ''' <value>The containing <see cref="Aegis.Scenario"/></value>
    Public Property Scenario As Scenario
        Get
            Return _scenario
        End Get
        Set(value As Scenario)
            ' Swaps the reference only. Neither the break mesh nor the field is moved into the
            ' new scenario's project.
            If _scenario IsNot value Then
                _scenario = value
                OnPropertyChanged(SCENARIO_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property
    Private _scenario As Scenario ' The containing Scenario.

    Public Const BREAK_MESH_PROPERTY_IDENTIFIER As String = "BreakMesh"
    ''' <summary>
    ''' Gets or sets the <see cref="Aegis.BreakMesh"/> related to this <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The break mesh of this <see cref="Aegis.Blast"/>.</value>
    Public Property BreakMesh As AegisMesh
        Get
            Return _breakMesh
        End Get
        Set(value As AegisMesh)
            ' Removing the old mesh before swapping keeps the project from holding a mesh this
            ' blast no longer owns.
            If _breakMesh IsNot value Then
                'Get Rid of the old mesh
                If _breakMesh IsNot Nothing Then
                    If _scenario IsNot Nothing AndAlso _scenario.Project IsNot Nothing Then _scenario.Project.CADMeshes.Remove(_breakMesh)
                End If
                _breakMesh = value
                ' Broken volumes and the error flag belong to the old mesh, so they are reset
                ' until the new mesh is evaluated.
                OreVolumeBroken = 0
                HostRockVolumeBroken = 0
                PotentialVolumeErrors = False
                If _breakMesh IsNot Nothing Then
                    _breakMesh.Visible = _visible

                    ' The mesh is registered only when a scenario with a project is attached;
                    ' setting Scenario later does not add it.
                    If _scenario IsNot Nothing AndAlso _scenario.Project IsNot Nothing Then
                        _scenario.Project.CADMeshes.Add(_breakMesh)
                    End If
                End If

                OnPropertyChanged("BreakMesh")
                ' BreakVolume is raised as well because it depends on the mesh.
                OnPropertyChanged("BreakVolume")
            End If

        End Set
    End Property
    Private _breakMesh As AegisMesh ' The break mesh

    Public Const PI_COLOR As String = "Color"
    ''' <summary>
    ''' Gets or sets the <see cref="Color"/> between collars to make them easier to identify.
    ''' </summary>
    ''' <value>The between collar <see cref="Color"/> to make collars easier to identify.</value>
    Public Overrides Property Color As Color
        Get
            Return _color
        End Get
        Set(value As Color)
            If _color <> value Then ' Changed
                _color = value
                OnPropertyChanged("Color")
            End If
        End Set
    End Property
    Private _color As Color

    Public Const VISIBLE_PROPERTY_IDENTIFIER As String = "Visible"
    ''' <summary>
    ''' Gets or sets whether this <see cref="Aegis.Blast"/> is visible in the view.
    ''' </summary>
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If _visible <> value Then
                _visible = value

                ' Visibility is pushed to the mesh and field so they show and hide with the
                ' blast.
                If _breakMesh IsNot Nothing Then _breakMesh.Visible = _visible
                If _field IsNot Nothing Then _field.Visible = _visible

                OnPropertyChanged(VISIBLE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property
    Private _visible As Boolean ' Whether the blast currently visible/displayed in the view

    Public Const FIELD_PROPERTY_IDENTIFIER As String = "Field"
    ''' <summary>
    ''' Gets or sets the <see cref="UU_CAD.Text"/> showing the size of the broken charge of the <see cref="Aegis.Blast"/>.
    ''' </summary>
    ''' <value>The <see cref="UU_CAD.Text"/> showing the size of the broken charge of the <see cref="Aegis.Blast"/>.</value>
    Public Property Field As ScalarFieldEntity
        Get
            Return _field
        End Get
        Set(value As ScalarFieldEntity)
            If _field IsNot value Then
                If _field IsNot Nothing Then
                    ' The field is shown only while this is the active blast of the project's
                    ' active scenario, so only in that case is it added or removed.
                    If _scenario IsNot Nothing AndAlso _scenario.ActiveBlast Is Me AndAlso _scenario.Project IsNot Nothing AndAlso _scenario.Project.ActiveScenario Is Me.Scenario Then
                        _scenario.Project.CADEntities.Remove(_field)
                    End If
                End If
                _field = value

                If _field IsNot Nothing Then
                    If _scenario IsNot Nothing AndAlso _scenario.ActiveBlast Is Me AndAlso _scenario.Project IsNot Nothing AndAlso _scenario.Project.ActiveScenario Is Me.Scenario Then
                        _scenario.Project.CADEntities.Add(_field)
                    End If
                End If

                OnPropertyChanged(FIELD_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property
    Private _field As ScalarFieldEntity

    Private _lockedBits As LockedBit
    ''' <summary>
    ''' Values are powers of two so they can be combined. They are saved through the data
    ''' package's LockedValue, which exists only in version 5 and later files.
    ''' </summary>
    <Flags>
    Public Enum LockedBit As UInteger
        None = 0
        Primer = 1
        Detonator = 2
        PrimingPosition = 4
        PrimingAdd = 8
        PrimingRemove = 16
    End Enum

#End Region

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Changes only the bits in locks. If they are all set and val is True, or none are set and
    ''' val is False, nothing changes. Example: with Primer|Detonator (3) set, SetLock(Detonator
    ''' Or PrimingAdd, False) leaves 3 And Not 10 = 1, that is Primer.
    ''' </summary>
    Public Sub SetLock(locks As LockedBit, val As Boolean)
        'make sure we only touch the requested locks
        Dim lockchange As LockedBit = _lockedBits And locks
        If lockchange = locks AndAlso val Then Exit Sub
        If val OrElse lockchange <> 0 Then
            If val Then
                _lockedBits = _lockedBits Or locks
            Else
                _lockedBits = _lockedBits And Not locks
            End If
        End If
    End Sub
    ''' <summary>
    ''' True when any requested bit is set, not all of them. With only Primer set,
    ''' IsLocked(Primer Or Detonator) is True.
    ''' </summary>
    Public Function IsLocked(locks As LockedBit) As Boolean
        Return (_lockedBits And locks) <> 0
    End Function

    ''' <summary>
    ''' Clears both ring caches so Ringsets and RingEntities are rebuilt from the scenario on
    ''' their next read.
    ''' </summary>
    Public Overrides Sub ChangesMade()
        MyBase.ChangesMade()
        OnPropertyChanged("ProblemFree")
        _ringEntities = Nothing
        _ringsets = Nothing
        OnPropertyChanged("RingEntities")
    End Sub

#End Region

    Protected Overrides Function GetRingsInvolved() As List(Of UUBase.Common.Core.Ring)
        Dim ret = New List(Of UUBase.Common.Core.Ring)
        For Each ringEnt In RingEntities
            ret.Add(ringEnt.Ring)
        Next
        Return ret
    End Function


#Region " Private methods, member and properties "

    Public Const RINGSETS_PROPERTY_IDENTIFIER As String = "Ringsets"
    ''' <summary>
    ''' Built lazily and cached. A ring set is included when any of its rings holds a slot-deck
    ''' or hole charge whose BlastId equals this blast's Index.
    ''' </summary>
    Public ReadOnly Property Ringsets As List(Of RingSet)

        Get
            If _ringsets Is Nothing Then
                Dim currentIndex = Index()
                _ringsets = New List(Of RingSet)
                ' The empty list is cached too, so it stays empty until ChangesMade clears the
                ' cache.
                If Scenario Is Nothing Then Return _ringsets
                For Each ringset In Scenario.RingSets
                    Dim ringsetOk As Boolean = False
                    For Each ringEnt In ringset.RingEntities
                        If ringEnt.Ring.Slot IsNot Nothing Then
                            For Each deck In ringEnt.Ring.Slot.Decks
                                For Each charge In deck.Charges
                                    If charge.BlastId = currentIndex Then
                                        ringsetOk = True
                                        Exit For
                                    End If
                                Next
                                If ringsetOk Then
                                    Exit For
                                End If
                            Next
                        End If
                        If ringsetOk = False Then
                            For Each hole In ringEnt.Ring.Holes
                                For Each charge In hole.Charges
                                    If charge.BlastId = currentIndex Then
                                        ringsetOk = True
                                        Exit For
                                    End If
                                Next
                                If ringsetOk Then Exit For
                            Next
                        End If
                        If ringsetOk Then Exit For
                    Next
                    If ringsetOk Then
                        _ringsets.Add(ringset)
                    End If
                Next
            End If
            Return _ringsets
        End Get

    End Property
    Private _ringsets As List(Of RingSet)

    Public Const RINGS_PROPERTY_IDENTIFIER As String = "Rings"
    ''' <summary>
    ''' Same charge test as Ringsets, but per ring; the result is then put in firing-time order.
    ''' </summary>
    Public ReadOnly Property RingEntities As List(Of RingEntity)
        Get
            If _ringEntities Is Nothing Then

                Dim currentIndex = Index()
                _ringEntities = New List(Of RingEntity)
                If Scenario Is Nothing Then Return _ringEntities
                For Each ringset In Scenario.RingSets
                    For Each ringEnt In ringset.RingEntities
                        Dim ringOk As Boolean = False
                        If ringEnt.Ring IsNot Nothing AndAlso ringEnt.Ring.Slot IsNot Nothing Then
                            For Each deck In ringEnt.Ring.Slot.Decks
                                For Each charge In deck.Charges
                                    If charge.BlastId = currentIndex Then
                                        ringOk = True
                                        Exit For
                                    End If
                                Next
                                If ringOk Then Exit For
                            Next
                        End If
                        If ringOk = False AndAlso ringEnt.Ring IsNot Nothing Then
                            For Each hole In ringEnt.Ring.Holes
                                For Each charge In hole.Charges
                                    If charge.BlastId = currentIndex Then
                                        ringOk = True
                                        Exit For
                                    End If
                                Next
                                If ringOk Then Exit For
                            Next
                        End If
                        If ringOk Then
                            _ringEntities.Add(ringEnt)
                        End If
                    Next
                Next
                _ringEntities = SortRingEntitiesInTimelineOrder(_ringEntities)
            End If
            Return _ringEntities
        End Get
    End Property
    Private _ringEntities As List(Of RingEntity)

    ''' <summary>
    ''' Sorts in place by insertion and returns the same list. The strict comparison keeps rings
    ''' with equal start times in their original order. Lists of 0 or 1 come back unchanged.
    ''' </summary>
    Private Function SortRingEntitiesInTimelineOrder(ringEnts As List(Of RingEntity)) As List(Of RingEntity)
        If ringEnts.Count > 2 Then
            For i = 1 To ringEnts.Count - 1
                Dim current = ringEnts(i)
                Dim j = i - 1
                Dim currentStart = findStartTime(ringEnts(i))
                Dim previousStart = findStartTime(ringEnts(j))
                ' Rings with no primed charge in this blast start at PositiveInfinity, so they
                ' end up last.
                While j >= 0 And previousStart > currentStart
                    ringEnts(j + 1) = ringEnts(j)
                    j -= 1
                    If j >= 0 Then
                        previousStart = findStartTime(ringEnts(j))
                    End If
                End While
                ringEnts(j + 1) = current
            Next
        ElseIf ringEnts.Count = 2 Then
            Dim firstStart = findStartTime(ringEnts(0))
            Dim secondStart = findStartTime(ringEnts(1))
            If firstStart > secondStart Then
                Dim temp = ringEnts(0)
                ringEnts(0) = ringEnts(1)
                ringEnts(1) = temp
            End If
        End If
        Return ringEnts
    End Function

    ''' <summary>
    ''' Earliest PrimeTime of the first priming point of this blast's charges, over slot decks
    ''' and holes. Returns PositiveInfinity when no such charge exists.
    ''' </summary>
    Public Function findStartTime(ring As RingEntity) As Double
        Dim retVal As Double = Double.PositiveInfinity
        If ring.Ring.Slot IsNot Nothing Then
            For Each deck As UUBase.Common.Core.SlotDeck In ring.Ring.Slot.Decks
                For Each charge As UUBase.Common.Core.Charge In deck.Charges
                    If charge.BlastId = Index AndAlso charge.primingPoints.Count > 0 Then
                        If charge.primingPoints(0).PrimeTime < retVal Then
                            retVal = charge.primingPoints(0).PrimeTime
                        End If
                    End If
                Next
            Next
        End If

        For Each hole As UUBase.Common.Core.Hole In ring.Ring.Holes
            For Each charge As UUBase.Common.Core.Charge In hole.Charges
                If charge.BlastId = Index AndAlso charge.primingPoints.Count > 0 Then
                    If charge.primingPoints(0).PrimeTime < retVal Then
                        retVal = charge.primingPoints(0).PrimeTime
                    End If
                End If
            Next
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Gets the index of this <see cref="Aegis.Blast"/> in its <see cref="Aegis.Scenario"/>, or -1 when it has none.
    ''' </summary>
    Public ReadOnly Property Index() As Integer
        Get
            ' Charges refer to blasts by this position, so reordering Scenario.Blasts changes
            ' which charges belong to which blast.
            If Scenario IsNot Nothing Then Return Scenario.Blasts.IndexOf(Me) Else Return -1
        End Get
    End Property

    Public Const MESH_VOLUME_PROPERTY_IDENTIFIER As String = "MeshVolume"
    ''' <summary>
    ''' Gets the volume of this <see cref="Aegis.Blast"/>'s related <see cref="BreakMesh"/>.
    ''' </summary>
    Public ReadOnly Property MeshVolume As Double
        Get
            If BreakMesh IsNot Nothing Then
                Return BreakMesh.Volume
            Else
                Return Double.NaN
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the void <see cref="AegisMesh"/> between <see cref="BreakMesh"/>es.
    ''' </summary>
    ''' <value>The void <see cref="AegisMesh"/> between <see cref="BreakMesh"/>es.</value>
    Public ReadOnly Property VoidMeshes As List(Of AegisMesh)
        Get
            ' Returns Nothing, not an empty list, when there is no scenario or project.
            If Scenario Is Nothing OrElse Scenario.Project Is Nothing Then Return Nothing

            Dim voids As New List(Of AegisMesh)(Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)) 'Allways need a new list
            Dim currIndex = Index
            For Each otherBlast In Scenario.Blasts
                ' Only blasts earlier in the scenario's order count, so their break meshes act
                ' as voids for this blast. A fresh mesh copy is made on every call.
                If Scenario.Blasts.IndexOf(otherBlast) < currIndex And otherBlast.BreakMesh IsNot Nothing Then
                    voids.Add(New AegisMesh(otherBlast.BreakMesh, String.Format(My.Resources.UI_Strings.str_Blast1, Scenario.Blasts.IndexOf(otherBlast)), AegisMesh.MeshType.Unspecified))
                End If
            Next

            Return voids
        End Get
    End Property

    ''' <summary>
    ''' Reads fields in exactly the order WriteVersion writes them, so any change here needs the
    ''' matching change there. Blocks are gated by file version, so older files leave later
    ''' fields at their defaults.
    ''' </summary>
    ''' <summary>A new blast under the name given, shown, without charges or reports yet.</summary>
    Public Sub New(id As String)
        MyBase.New(id)
        _binaryReports = New ObservableCollection(Of BinaryReport)
        _visible = True
    End Sub

    ''' <summary>Reads a blast written by WriteToStream.</summary>
    Public Sub New(stream As Stream)
        MyBase.New()
        _binaryReports = New ObservableCollection(Of BinaryReport)
        _visible = True
        LoadFromStream(stream)
    End Sub

    Private Sub LoadFromStream(stream As IO.Stream)
        Try
            ' base class
            If MyBase.ReadFromStream(stream) < 5 Then Exit Sub

            ' version
            Dim reader As New IO.BinaryReader(stream)
            Dim fileVersion = reader.ReadInt32
            VersionHelpers.CheckVersion(CURRENT_VERSION, fileVersion, MyBase.GetType.Name)

            ' read the reports
            Dim reports As New List(Of Report)
            Dim reportsCount = reader.ReadInt32
            For i = 1 To reportsCount
                reports.Add(New Report(stream))
            Next i

            If fileVersion >= 2 Then
                ' The colour written here is a placeholder, so it is read and thrown away; the
                ' real colour comes from the break mesh or the version 6 block.
                reader.ReadColor()
                _visible = reader.ReadBoolean
                If reader.ReadBoolean Then
                    ' Before version 4 the mesh was stored as a plain CADMesh, so it is
                    ' wrapped with Id as its name and then given the BreakMesh type.
                    If fileVersion < 4 Then
                        Dim mesh As New UU_CAD.CADMesh(stream)
                        _breakMesh = New AegisMesh(mesh, Id, AegisMesh.MeshType.Unspecified)
                        _breakMesh.Type = AegisMesh.MeshType.BreakMesh
                    Else
                        _breakMesh = New AegisMesh(stream)
                    End If
                    _breakMesh.Visible = _visible
                    ' The mesh colour is the fallback; a version 6 file with a stored colour
                    ' replaces it below.
                    _color = _breakMesh.Color
                End If
            End If

            If fileVersion >= 3 AndAlso reader.ReadBoolean Then
                _field = New ScalarFieldEntity(stream)
            End If

            If reports IsNot Nothing AndAlso reports.Count > 0 Then
                _binaryReports = BinaryReport.ConvertReportsToBinaryReports(reports)
                reports.DisposeItemsAndClearList
            End If

            If fileVersion >= 4 Then
                Dim binaryReportsCount = reader.ReadInt32
                For i = 1 To binaryReportsCount
                    _binaryReports.Add(New BinaryReport(stream))
                Next i
            End If

            If fileVersion >= 5 Then
                Dim dp = JSONHelper.Deserialize(Of Serialization.BlastSettingsDP)(reader.ReadString)
                LoadFromDataPackage(dp)
            End If

            If fileVersion >= 6 Then
                ' The flag is Color.IsEmpty, so a colour follows only when it is False;
                ' otherwise the mesh colour from above is kept.
                If Not reader.ReadBoolean Then
                    _color = reader.ReadColor()
                End If
            End If

        Catch ex As VersionReadNotSupportedException
            Throw ex
        Catch ex As Exception
            Throw New LoadingException(Of Blast)(Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_Blast, Id))
        End Try
    End Sub

    Public Overloads Sub WriteToStream(outputStream As Stream,
                                       saveAsReleaseVersion As Version)
        ' Release 2022.6 gets format 5, which has no colour block; 2023.1 and later get
        ' format 6. Any other release throws rather than writing a format it cannot read.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2022_6
                WriteVersion(5, outputStream, saveAsReleaseVersion)
            Case >= calmeZo.Aegis.Base.Version.Aegis_2023_1
                WriteVersion(6, outputStream, saveAsReleaseVersion)
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

    Public Sub WriteVersion(ByVal version As Integer, outputStream As Stream, saveAsReleaseVersion As Version)
        MyBase.WriteToStream(outputStream, saveAsReleaseVersion)
        VersionHelpers.CheckVersion(CURRENT_VERSION, version, MyBase.GetType.Name)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(version)

        ' The legacy report count is always written as 0; reports are now carried only in the
        ' binary report block.
        writer.Write(0)


        If version >= 2 Then
            writer.Write(Drawing.Color.Empty) ' color legacy
            writer.Write(_visible) ' Visible legacy
            writer.Write(_breakMesh IsNot Nothing)
            If _breakMesh IsNot Nothing Then
                _breakMesh.writeToStream(outputStream, saveAsReleaseVersion)
            End If
            ' Presence flag for the field; the reader checks it only for version 3 and later.
            writer.Write(_field IsNot Nothing)
        End If

        If version >= 3 Then
            If _field IsNot Nothing Then
                _field.WriteToStream(outputStream, saveAsReleaseVersion)
            End If
            ' Flush so everything the writer has taken is in the stream before objects below
            ' write straight to outputStream.
            writer.Flush()
        End If

        If version >= 4 Then
            writer.Write(_binaryReports.Count)
            writer.Flush()
            For Each binaryReport In _binaryReports
                binaryReport.Write(outputStream, saveAsReleaseVersion)
            Next
        End If

        If version >= 5 Then
            ' BinaryWriter.Write(String) adds a length prefix, which is what ReadString
            ' expects on load.
            Dim jsonSettings = JSONHelper.Serialize(GetDataPackage, JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues)
            writer.Write(jsonSettings)
        End If


        If version >= 6 Then
            ' Writes IsEmpty first so the reader can tell a missing colour from a stored one.
            writer.Write(_color.IsEmpty)
            If Not _color.IsEmpty Then
                writer.Write(_color)
            End If
        End If

        writer.Flush()
    End Sub

    Public Shared Function VisuallyEquivalent(blast1 As Blast, blast2 As Blast) As Boolean
        If blast1 Is Nothing AndAlso blast2 Is Nothing Then
            Return True
        Else
            If blast1 IsNot Nothing AndAlso blast2 IsNot Nothing Then
                If blast1.Id = blast2.Id Then
                    If (blast1.Color.ToArgb = blast2.Color.ToArgb) Then
                        If blast1.Visible = blast2.Visible Then
                            Return True
                        End If
                    End If
                End If
            End If
        End If

        ' If we reached this spot, then these blasts are different -> Return false.
        Return False
    End Function

    ''' <summary>
    ''' Copies by writing and reading back, so only what the file format stores carries over to
    ''' the new blast.
    ''' </summary>
    Public Function Clone() As Blast
        Dim ms As New IO.MemoryStream
        Me.WriteToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
        ms.Seek(0, SeekOrigin.Begin)
        Dim retVal As New Blast(ms)
        Return retVal
    End Function

    Public Function GetDataPackage() As Serialization.BlastSettingsDP
        ' Only the lock bits go into the JSON settings block.
        Return New Serialization.BlastSettingsDP With {.LockedValue = _lockedBits}
    End Function

    Public Sub LoadFromDataPackage(dp As Serialization.BlastSettingsDP)
        ' A missing package leaves the current locks unchanged.
        If dp Is Nothing Then Return
        _lockedBits = dp.LockedValue
    End Sub
#End Region

End Class
