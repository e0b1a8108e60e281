' Holds the Project's observable state: change-notifying properties, read-only accessors for its
' CAD collections, mesh placement in the project tree, and naming of cloned planes and polylines.
' Most setters return early when the value is unchanged, then raise PropertyChanged. The Header
' and GlobalSettings setters move their event subscriptions from the old object to the new one. A
' theme change then discards and rebuilds the tree. Reference and target lines, and each ring-set
' reference line, are mirrored into CADPaths. ProjectTree is built lazily on first read.
Imports UU_CAD
Imports System.ComponentModel
Imports UUBase.Common.CADExtensions
Imports System.Collections.Specialized
Imports calmeZo.Aegis.UI.Assets
Imports System.Collections.Concurrent
Imports Aegis.DisplayTree
Imports Aegis.UIInterfaces
Imports Aegis.Extensions
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core
Imports Newtonsoft.Json
Imports calmeZo.Aegis.UI.Communication
Imports ProjectTree
Imports Aegis.CutterheadDesigns
Imports System.Numerics
Imports ProjectTree.NodeClass

Partial Public Class Project
    Implements INotifyPropertyChanged
    Implements ICloneable
    Implements IDisposable
    Implements IBinaryReportsCollection

    ''' <summary>
    ''' Expanded flag per (mesh type, group name), applied only when AddMeshToTree creates a new
    ''' group node.
    ''' </summary>
    Private _meshGroupExpandedStates As Dictionary(Of Tuple(Of AegisMesh.MeshType, String), Boolean)
    ''' <summary>
    ''' The (mesh type, group name) pair whose group node is marked selected when AddMeshToTree
    ''' creates it.
    ''' </summary>
    Private _selectedMeshGroup As Tuple(Of AegisMesh.MeshType, String)
    Private _DisplaySettings As ProjectDisplaySettings
    Private _ProjectTree As ProjectTreeRoot

    ''' <summary>
    ''' Places a mesh under parentNode in one of three ways: directly if it has no group name, into
    ''' an existing group node with the same name, or into a new group node that also gets its
    ''' stored expanded and selected state.
    ''' </summary>
    Private Sub AddMeshToTree(mesh As AegisMesh, parentNode As CollectionTreeNode)
        Dim newGroupNode As MeshGroupNode
        Dim key As Tuple(Of AegisMesh.MeshType, String)
        If String.IsNullOrEmpty(mesh.GroupName) Then
            parentNode.Add(New MeshNode(mesh, Me))
            Exit Sub
        End If
        ' The first MeshGroupNode child whose Text equals the group name, or Nothing if there is
        ' none. The match uses the name only, not the mesh type, so meshes of different types that
        ' share a group name land in one node.
        Dim groupNode As AbstractProjectTreeNode = parentNode.Children.Where(Function(n) TypeOf n Is MeshGroupNode).Where(Function(n) n.Text = mesh.GroupName).ElementAtOrDefault(0)
        If groupNode IsNot Nothing Then
            groupNode.Add(New MeshNode(mesh, Me))
            Exit Sub
        End If
        newGroupNode = New MeshGroupNode(mesh.GroupName, Me, False)
        parentNode.Add(newGroupNode)
        newGroupNode.Add(New MeshNode(mesh, Me))
        ' Saved state is looked up by type and name and applied only here, for new groups. A group
        ' that is found at the earlier lookup keeps whatever state it already has.
        key = New Tuple(Of AegisMesh.MeshType, String)(mesh.Type, mesh.GroupName)
        If _meshGroupExpandedStates IsNot Nothing AndAlso _meshGroupExpandedStates.ContainsKey(key) Then
            newGroupNode.Expanded = _meshGroupExpandedStates(key)
        End If
        ' Selection is restored only when both the type and the name match the remembered pair.
        If _selectedMeshGroup IsNot Nothing AndAlso _selectedMeshGroup.Item1 = mesh.Type AndAlso _selectedMeshGroup.Item2 = mesh.GroupName Then
            newGroupNode.Selected = True
        End If
    End Sub

    ''' <summary>A theme change (empty nodes shown or hidden) rebuilds the tree.</summary>
    Private Sub ThemeChange(sender As Object, e As PropertyChangedEventArgs)
        ' Assigning the field directly bypasses the ProjectTree setter, so no PropertyChanged for
        ' ProjectTree is raised here.
        _ProjectTree = Nothing
        CreateTreeNodes()
    End Sub

    Public Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            ' The event is raised only on an actual change, so assigning the current value raises
            ' nothing.
            If _isDirty = value Then Exit Property
            _isDirty = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(IsDirty)))
        End Set
    End Property


    ''' <summary>
    ''' Does the same as assigning True to IsDirty: the event fires only on the False-to-True
    ''' transition.
    ''' </summary>
    Protected Sub SetIsDirty()
        If Not _isDirty Then
            _isDirty = True
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(IsDirty)))
        End If
    End Sub


    ''' <summary>
    ''' Does the same as assigning False to IsDirty: the event fires only on the True-to-False
    ''' transition.
    ''' </summary>
    Protected Sub ResetIsDirty()
        If _isDirty Then
            _isDirty = False
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(IsDirty)))
        End If
    End Sub

    Public Property DisplaySettings As ProjectDisplaySettings
        Get
            ' On the first read with no settings, this stores the result of Clone on the global
            ' default project settings. If GlobalSettings is still Nothing at that point, the read
            ' throws a NullReferenceException.
            If _DisplaySettings Is Nothing Then
                _DisplaySettings = GlobalSettings.DefaultObjectSettings.Project.Clone()
            End If
            Return _DisplaySettings
        End Get
        Set(value As ProjectDisplaySettings)
            ' This is a reference comparison, so a different object with equal contents is still
            ' stored and reported.
            If value Is _DisplaySettings Then Exit Property
            _DisplaySettings = value
            OnPropertyChanged("DisplaySettings")
        End Set
    End Property

    Public Property Header As ProjectHeader
        Get
            Return _Header
        End Get
        Set(value As ProjectHeader)
            If _Header Is value Then Exit Property
            ' The old header is unsubscribed so that only the current header's changes reach
            ' ProjectPropertyChanged.
            If _Header IsNot Nothing Then
                RemoveHandler _Header.PropertyChanged, AddressOf ProjectPropertyChanged
            End If
            _Header = value
            AddHandler _Header.PropertyChanged, AddressOf ProjectPropertyChanged
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Header)))
        End Set
    End Property

    Public Property ReferenceLine As AegisPath
        Get
            Return _ReferenceLine
        End Get
        Set(value As AegisPath)
            If _ReferenceLine Is value Then Exit Property
            _ReferenceLine = value

            ' A non-empty reference line is also added to CADPaths unless already present.
            ' Replacing or clearing the line does not remove the previous path from CADPaths.
            If _ReferenceLine IsNot Nothing AndAlso Not _CADPaths.Contains(_ReferenceLine) Then _CADPaths.Add(_ReferenceLine)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ReferenceLine)))
        End Set
    End Property

    Public Property TargetLine As AegisPath
        Get

            Return _TargetLine
        End Get
        Set(value As AegisPath)
            If _TargetLine Is value Then Exit Property
            _TargetLine = value
            ' This follows the same rule as ReferenceLine. OffsetLine, by contrast, is never added
            ' to CADPaths.
            If _TargetLine IsNot Nothing AndAlso Not _CADPaths.Contains(_TargetLine) Then _CADPaths.Add(_TargetLine)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(TargetLine)))
        End Set
    End Property

    Public Property OffsetLine As AegisPath
        Get
            Return _OffsetLine
        End Get
        Set(value As AegisPath)
            If _OffsetLine Is value Then Exit Property
            _OffsetLine = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(OffsetLine)))
        End Set
    End Property

    Public Property GlobalSettings As GlobalSettings
        Get
            Return _GlobalSettings
        End Get
        Set(value As GlobalSettings)
            If _GlobalSettings Is value Then Exit Property
            If _GlobalSettings IsNot Nothing Then
                ' The theme subscription follows the settings object, so only the current
                ' settings' theme triggers ThemeChange and its tree rebuild.
                RemoveHandler _GlobalSettings.Theme.PropertyChanged, AddressOf ThemeChange
            End If
            _GlobalSettings = value
            If _GlobalSettings IsNot Nothing Then
                AddHandler _GlobalSettings.Theme.PropertyChanged, AddressOf ThemeChange
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(GlobalSettings)))
        End Set
    End Property

    Public Property DrillDirection() As DrillDirectionType
        Get
            Return _DrillDirection
        End Get
        Set(value As DrillDirectionType)
            If _DrillDirection = value Then Exit Property
            _DrillDirection = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DrillDirection)))
        End Set
    End Property
    Public Property CustomDrillDirectionAngle() As CustomDrillDirectionAngleValues
        Get
            Return _CustomDrillDirectionAngle
        End Get
        Set(value As CustomDrillDirectionAngleValues)
            ' This is a reference comparison: a new angle object with equal values still raises
            ' the event.
            If _CustomDrillDirectionAngle Is value Then Exit Property
            _CustomDrillDirectionAngle = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(CustomDrillDirectionAngle)))
        End Set
    End Property

    Public Property Metric() As Boolean
        Get
            Return _Metric
        End Get
        Set(ByVal value As Boolean)
            If _Metric <> value Then
                _Metric = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Metric)))
            End If
        End Set
    End Property

    Public Property LansarenUsername() As String
        Get
            Return _LansarenUsername
        End Get
        Set(ByVal value As String)
            ' VB string equality treats Nothing and "" as equal, so switching between them stores
            ' nothing and raises no event.
            If _LansarenUsername = value Then Exit Property
            _LansarenUsername = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(LansarenUsername)))
        End Set
    End Property

    Public Property LansarenSite() As Integer
        Get
            Return _LansarenSite
        End Get
        Set(ByVal value As Integer)
            If _LansarenSite <> value Then
                _LansarenSite = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(LansarenSite)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The collection instance is fixed; callers change its contents, not the reference.
    ''' </summary>
    Public ReadOnly Property CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        Get
            Return _CADMeshes
        End Get
    End Property

    Public ReadOnly Property CADPlanes As ObservableCollectionWithElementPropertyChanged(Of CADPlane)
        Get
            Return _CADPlanes
        End Get
    End Property

    Public ReadOnly Property CADPaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        Get
            Return _CADPaths
        End Get
    End Property

    ''' <summary>A copy of the plane joins the project's planes, named after it with the first free number, e.g. "Plane 1 (2)".</summary>
    Public Sub AddClonedPlane(plane As AegisPlane)
        If plane Is Nothing Then Return
        ' If the set of plane IDs includes "Plane 1 (2)", cloning "Plane 1" yields "Plane 1 (3)".
        ' Non-AegisPlane entries are ignored when collecting the IDs.
        _CADPlanes.Add(plane.Clone(FreeCopyName(plane.ID, _CADPlanes.OfType(Of AegisPlane).Select(Function(p) p.ID))))
    End Sub

    ''' <summary>A copy of the polyline (or of a ring set's reference line) joins the project's polylines, named as AddClonedPlane names planes.</summary>
    Public Sub AddClonedPolyline(path As AegisPath)
        If path Is Nothing Then Return
        Dim copy = path.Clone()
        ' The clone's Id is replaced after cloning, and only AegisPath IDs are checked for
        ' clashes.
        copy.Id = FreeCopyName(path.Id, _CADPaths.OfType(Of AegisPath).Select(Function(p) p.Id))
        _CADPaths.Add(copy)
    End Sub

    ''' <summary>
    ''' Appends " (n)" with the smallest n from 2 upward that is not already taken. For name "A"
    ''' with taken {"A", "A (2)"}, "A (2)" is taken, so n becomes 3 and the result is "A (3)". The
    ''' suffix is appended to the full name, so copying "A (2)" gives "A (2) (2)". Nothing entries
    ''' in the taken IDs are dropped before the lookup.
    ''' </summary>
    Private Shared Function FreeCopyName(name As String, taken As IEnumerable(Of String)) As String
        Dim names = New HashSet(Of String)(taken.Where(Function(t) t IsNot Nothing))
        Dim n As Integer = 2
        While names.Contains(String.Format("{0} ({1})", name, n))
            n += 1
        End While
        Return String.Format("{0} ({1})", name, n)
    End Function

    Public ReadOnly Property CADRingSetReferenceLinePaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        Get
            Return _CADRingSetReferenceLinePaths
        End Get
    End Property

    ''' <summary>
    ''' Keeps CADPaths in step with the ring-set reference line collection. Removed lines go through
    ''' RemoveLineFromCadPaths, and added lines are appended with no duplicate check, unlike the
    ''' ReferenceLine setter. Each item is cast to AegisPath, so any other CADLinearPath type throws
    ''' an InvalidCastException. A Reset notification carries no OldItems, so lines that were in the
    ''' collection stay in CADPaths.
    ''' </summary>
    Public Sub UpdateRingSetReferenceLinePaths(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _CADRingSetReferenceLinePaths.CollectionChanged
        If e.OldItems IsNot Nothing Then
            For Each removedItem As AegisPath In e.OldItems
                Me.RemoveLineFromCadPaths(removedItem)
            Next
        End If
        If e.NewItems IsNot Nothing Then
            For Each addedItem As AegisPath In e.NewItems
                CADPaths.Add(addedItem)
            Next
        End If
    End Sub

    Public ReadOnly Property PointAssets As ObservableCollectionWithElementPropertyChanged(Of PointAsset)
        Get
            Return _PointAssets
        End Get
    End Property

    Public ReadOnly Property CADEntities As ObservableCollectionWithElementPropertyChanged(Of CADEntity)
        Get
            Return _CADEntities
        End Get
    End Property

    Public Property ProjectTree As ProjectTreeRoot
        Get
            ' The first read builds the tree through CreateTreeNodes. If that leaves the field empty,
            ' Nothing is returned and the next read tries again.
            If _ProjectTree Is Nothing Then CreateTreeNodes()
            Return _ProjectTree
        End Get
        Set(value As ProjectTreeRoot)
            ' Assigning a tree replaces the lazily built one. Assigning Nothing makes the next
            ' read rebuild through CreateTreeNodes.
            If _ProjectTree Is value Then Exit Property
            _ProjectTree = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ProjectTree)))
        End Set
    End Property


End Class
