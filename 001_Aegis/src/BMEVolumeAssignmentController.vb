' Tracks which generated mesh belongs to which selected ring, colors each mesh by its ring, and
' reports changes through events and PropertyChanged. Replacing GeneratedMeshes or SelectedRings
' resets every mesh to unassigned; replacing SelectedRings also rebuilds the ring color table
' first. The automatic modes (by index, nearest mesh in front of or behind a ring's plane, or from
' a given dictionary) all write through AssignMeshToRing. That method updates the dictionary,
' recolors the mesh, then refreshes the error message and raises VolumeAssignmentsChanged.
' RequestMeshExport turns the current assignments into named mesh copies handed to listeners of
' MeshExportRequested.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Partial Public Class BMEVolumeAssignmentController
    Implements INotifyPropertyChanged
#Region "Events"

    Public Event VolumesAutoAssigned(sender As Object, e As EventArgs)
    Public Event VolumeAssignmentsChanged(sender As Object, e As EventArgs)
    Public Event HighlightedRingChanged(sender As Object, e As EventArgs)
    Public Event MeshExportRequested(sender As Object, e As ExportMeshesButtonClickedEventArgs)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Color for meshes with no ring; AssignRingColor keeps the mesh's own alpha and takes only the
    ''' RGB from this.
    ''' </summary>
    Public Shared ReadOnly Property UnassignedColor As Color
        Get
            Return Color.Gray
        End Get
    End Property

    Public Const PI_MESH_ASSIGNMENTS As String = "MeshAssignments"
    Private _MeshAssignments As Dictionary(Of AegisMesh, RingEntity)
    ''' <summary>
    ''' A value of Nothing marks a mesh as unassigned. The setter compares references, so changing
    ''' the existing dictionary in place raises nothing here. Other members index this dictionary
    ''' without a null check, so it must be set before they run.
    ''' </summary>
    Public Property MeshAssignments As Dictionary(Of AegisMesh, RingEntity)
        Get
            Return _MeshAssignments
        End Get
        Set(value As Dictionary(Of AegisMesh, RingEntity))
            If Not value Is _MeshAssignments Then
                _MeshAssignments = value
                OnMeshAssignmentsChanged()

                OnPropertyChanged(PI_MESH_ASSIGNMENTS)
            End If
        End Set
    End Property
    Public Const PI_RING_COLORS As String = "RingColors"
    Private _RingColors As Dictionary(Of RingEntity, Color)
    ''' <summary>
    ''' Filled by AssignRingColors; any ring missing from this table makes AssignRingColor fall back
    ''' to the unassigned color.
    ''' </summary>
    Public Property RingColors As Dictionary(Of RingEntity, Color)
        Get
            Return _RingColors
        End Get
        Set(value As Dictionary(Of RingEntity, Color))
            If Not value Is _RingColors Then
                _RingColors = value
                OnPropertyChanged(PI_RING_COLORS)

            End If
        End Set
    End Property

    Public Const PI_GENERATED_MESHES As String = "GeneratedMeshes"
    Private _GeneratedMeshes As List(Of AegisMesh)
    ''' <summary>
    ''' Clearing needs MeshAssignments to be non-null; afterwards every new mesh is mapped to
    ''' Nothing and turned gray, so no entry for an old mesh survives.
    ''' </summary>
    Public Property GeneratedMeshes As List(Of AegisMesh)
        Get
            Return _GeneratedMeshes
        End Get
        Set(value As List(Of AegisMesh))
            If Not value Is _GeneratedMeshes Then
                _GeneratedMeshes = value
                MeshAssignments.Clear()
                InitializeMeshAssignment()
                OnPropertyChanged(PI_GENERATED_MESHES)
            End If
        End Set
    End Property

    Public Const PI_SELECTEDRINGS As String = "SelectedRings"
    Private _SelectedRings As List(Of RingEntity)
    ''' <summary>
    ''' Colors are rebuilt before the reset so later assignments find each new ring in RingColors;
    ''' the reset leaves no mesh mapped to a ring from the previous selection.
    ''' </summary>
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _SelectedRings
        End Get
        Set(value As List(Of RingEntity))
            If Not value Is _SelectedRings Then
                _SelectedRings = value
                AssignRingColors()
                InitializeMeshAssignment()
                OnPropertyChanged(PI_SELECTEDRINGS)
            End If
        End Set
    End Property

    Public Const PI_HIGHLIGHTED_RING As String = "HighlightedRing"
    Private _HighlightedRing As RingEntity
    Public Property HighlightedRing As RingEntity
        Get
            Return _HighlightedRing
        End Get
        Set(value As RingEntity)
            ' Setting the same reference is a no-op; otherwise HighlightedRingChanged is raised
            ' before PropertyChanged.
            If value Is _HighlightedRing Then Return
            _HighlightedRing = value
            RaiseEvent HighlightedRingChanged(Me, New EventArgs)
            OnPropertyChanged(PI_HIGHLIGHTED_RING)
        End Set
    End Property

    Public Const PI_CURRENT_ERROR_MESSAGE As String = "CurrentErrorMessage"
    Private _CurrentErrorMessage As String
    Public Property CurrentErrorMessage As String
        Get
            Return _CurrentErrorMessage
        End Get
        Set(value As String)
            ' The shared String.Equals handles Nothing on either side.
            If Not String.Equals(_CurrentErrorMessage, value) Then
                _CurrentErrorMessage = value
                OnPropertyChanged(PI_CURRENT_ERROR_MESSAGE)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set only by ShowError, and no code here sets it back to False, so once errors are shown they
    ''' stay enabled.
    ''' </summary>
    Private showErrors As Boolean

    Public Sub ShowError()
        showErrors = True
        DetermineErrorMessageDisplay()
    End Sub
#End Region

#Region "Private Methods"


    ''' <summary>
    ''' The message is empty while any mesh has a ring or before ShowError has been called; only
    ''' otherwise does it show the resource text.
    ''' </summary>
    Private Sub DetermineErrorMessageDisplay()
        If VolumesHaveBeenAssigned() Then
            CurrentErrorMessage = String.Empty
            Return
        ElseIf Not showErrors Then
            CurrentErrorMessage = String.Empty
            Return
        End If
        CurrentErrorMessage = My.Resources.UI_Strings.str_No_volumes_assigned
    End Sub

#Region "Distance Functions"

    ''' <summary>
    ''' Takes the smallest unsigned vertex distance, i.e. how close the mesh comes to the plane:
    ''' vertices at 3, 1 and 5 give 1. A mesh without points returns PositiveInfinity and so never
    ''' wins a nearest-mesh search.
    ''' </summary>
    Private Function CalculateDistanceFromPlane(ring_plane As Plane3, mesh As Mesh) As Double
        Dim distance As Double = Double.PositiveInfinity
        For Each vertex As Point3 In mesh.points
            Dim this_distance As Double = ring_plane.distanceTo(vertex)
            If this_distance < distance Then distance = this_distance
        Next
        Return distance
    End Function

    ''' <summary>
    ''' Strict comparison keeps the first vertex on ties; if every vertex lies on the plane or there
    ''' are none, the result stays Nothing.
    ''' </summary>
    Private Function FindFarthestVertexFromPlane(ring_plane As Plane3, mesh As Mesh) As Point3
        Dim distance As Double = 0
        Dim target_vertex As Point3 = Nothing
        For Each vertex As Point3 In mesh.points
            Dim this_distance As Double = ring_plane.distanceTo(vertex)
            If Not this_distance > distance Then Continue For
            distance = this_distance
            target_vertex = vertex
        Next
        Return target_vertex
    End Function

    ''' <summary>
    ''' Only the farthest vertex decides the side, so a mesh crossing the plane goes with whichever
    ''' side reaches farther: signed distances of -4 and +1 give -4, which counts as in front.
    ''' </summary>
    Private Function IsMeshInFrontOfPlane(ring_plane As Plane3, mesh As Mesh) As Boolean
        Dim farthest_vertex As Point3 = FindFarthestVertexFromPlane(ring_plane, mesh)
        Return ring_plane.signedDistanceTo(farthest_vertex) < 0
    End Function

#End Region

    ''' <summary>
    ''' Each call recolors the mesh gray and raises VolumeAssignmentsChanged, so this raises one
    ''' event per mesh.
    ''' </summary>
    Private Sub AssignDefaultTreatedMeshes()
        If Not GeneratedMeshes Is Nothing Then
            For Each mesh As AegisMesh In GeneratedMeshes
                AssignMeshToRing(Nothing, mesh)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rings are handled in selection order after every mesh is reset. Each ring looks only at
    ''' meshes on the requested side and picks the one with the smallest CalculateDistanceFromPlane,
    ''' keeping the first on ties.
    ''' </summary>
    Private Sub DoRingMeshAssignment(in_front_of_plane As Boolean)
        AssignDefaultTreatedMeshes()
        For Each ring As RingEntity In SelectedRings
            If ring Is Nothing Then Continue For
            Dim best_distance As Double = Double.PositiveInfinity
            Dim closest_mesh As AegisMesh = Nothing
            For Each mesh As AegisMesh In GeneratedMeshes
                If Not in_front_of_plane = IsMeshInFrontOfPlane(ring.Ring.plane, mesh) Then Continue For
                Dim this_distance As Double = CalculateDistanceFromPlane(ring.Ring.plane, mesh)
                If Not this_distance < best_distance Then Continue For
                best_distance = this_distance
                closest_mesh = mesh
            Next
            ' A mesh already taken by an earlier ring is not reassigned, and the ring then gets no
            ' mesh at all rather than its next-closest one.
            If Not closest_mesh Is Nothing AndAlso GetAssignedRing(closest_mesh) Is Nothing Then
                AssignMeshToRing(ring, closest_mesh)
            End If
        Next
        RaiseEvent VolumesAutoAssigned(Me, New EventArgs)
    End Sub

#End Region

#Region "Public Methods"

    Public Sub InitializeMeshAssignment()
        AssignDefaultTreatedMeshes()
        RaiseEvent VolumesAutoAssigned(Me, New EventArgs)
    End Sub

    Public Sub AssignArbitraryMeshes()
        AssignDefaultTreatedMeshes()
        ' Ring i is paired with mesh i; with 3 rings and 5 meshes, indexes 0 to 2 are paired and
        ' meshes 3 and 4 stay unassigned.
        For index As Integer = 0 To Math.Min(SelectedRings.Count, GeneratedMeshes.Count) - 1
            If Not SelectedRings(index) Is Nothing Then
                AssignMeshToRing(SelectedRings(index), GeneratedMeshes(index))
            End If
        Next
        RaiseEvent VolumesAutoAssigned(Me, New EventArgs)
    End Sub

    Public Sub AssignMeshesBehindRings()
        DoRingMeshAssignment(False)
    End Sub

    Public Sub AssignMeshesInFrontOfRings()
        DoRingMeshAssignment(True)
    End Sub
    Public Sub AssignMeshesFromDictionary(assignment_dictionary As Dictionary(Of AegisMesh, RingEntity))
        ' No reset happens first, so meshes absent from the dictionary keep their current ring.
        If assignment_dictionary Is Nothing Then Return
        For Each entry As KeyValuePair(Of AegisMesh, RingEntity) In assignment_dictionary
            ' Entries naming a mesh not generated here or a ring not selected are skipped.
            If Not GeneratedMeshes.Contains(entry.Key) OrElse Not SelectedRings.Contains(entry.Value) Then Continue For
            AssignMeshToRing(entry.Value, entry.Key)
        Next
        RaiseEvent VolumesAutoAssigned(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Passing Nothing as the ring marks the mesh unassigned; the change handling runs even when
    ''' mesh is Nothing.
    ''' </summary>
    Public Sub AssignMeshToRing(ring As RingEntity, mesh As AegisMesh)
        If Not mesh Is Nothing Then
            MeshAssignments(mesh) = ring
            AssignRingColor(ring, mesh)
        End If
        OnMeshAssignmentsChanged()
    End Sub

    Public Sub UnassignMeshFromRing(ring As RingEntity, mesh As AegisMesh)
        If mesh Is Nothing Then Return
        If ring Is Nothing Then Return
        ' The dictionary indexer throws if mesh is not yet a key, so mesh must already be known;
        ' the mapping is cleared only if it currently points at this ring.
        If MeshAssignments(mesh) Is ring Then
            AssignMeshToRing(Nothing, mesh)
        End If
        OnMeshAssignmentsChanged()
    End Sub

    Public Function GetAssignedRing(mesh As AegisMesh) As RingEntity
        ' Returns Nothing both for an unassigned mesh and for one never added, so callers cannot
        ' tell these apart.
        If mesh Is Nothing OrElse Not MeshAssignments.ContainsKey(mesh) Then Return Nothing
        Return MeshAssignments(mesh)
    End Function

    Public Function GetAssignedMeshes(ring As RingEntity) As List(Of AegisMesh)
        Dim output As New List(Of AegisMesh)
        If GeneratedMeshes Is Nothing Then Return output
        For Each mesh As AegisMesh In GeneratedMeshes
            ' With ring Nothing this collects every generated mesh without a ring.
            If GetAssignedRing(mesh) Is ring Then output.Add(mesh)
        Next
        Return output
    End Function

    Public Function VolumesHaveBeenAssigned() As Boolean
        For Each pair In MeshAssignments
            If Not pair.Value Is Nothing Then Return True
        Next
        Return False
    End Function

    Private Sub OnMeshAssignmentsChanged()
        DetermineErrorMessageDisplay()
        RaiseEvent VolumeAssignmentsChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Applies the assigned ring's color to the mesh, or the unassigned color.
    ''' </summary>
    Private Sub AssignRingColor(ring As RingEntity, mesh As AegisMesh)
        If mesh Is Nothing Then Return
        If Not ring Is Nothing AndAlso Not RingColors Is Nothing AndAlso RingColors.ContainsKey(ring) Then
            mesh.Color = RingColors(ring)
        Else
            mesh.Color = Color.FromArgb(mesh.Color.A, UnassignedColor)
        End If
    End Sub
    ''' <summary>
    ''' Gives each selected ring its own color from the color wheel.
    ''' </summary>
    Private Sub AssignRingColors()
        ' Goes through the property setter, so PropertyChanged fires; meshes already colored keep
        ' their old color until they are next assigned.
        RingColors = New Dictionary(Of RingEntity, Color)
        If SelectedRings Is Nothing Then
            Return
        End If
        Dim color_wheel As New calmeZo.Utilities.Colors.ColorWheel
        For Each ring In SelectedRings
            If ring Is Nothing Then Continue For
            ' Add throws on a duplicate key, so SelectedRings must not list the same ring twice.
            RingColors.Add(ring, color_wheel.GetNextNonStaticColor(Nothing))
        Next
    End Sub

    Public Sub SelectMeshesAssignedToRing(ring As RingEntity, selectMeshes As Boolean)
        ' Passing Nothing selects or deselects the unassigned meshes.
        For Each mesh In GetAssignedMeshes(ring)
            mesh.Selected = selectMeshes
        Next
    End Sub

    Partial Public Class ExportMeshesButtonClickedEventArgs
        Inherits EventArgs
        Public Property Meshes As AegisMeshList
        Public Property GroupName As String

        Public Sub New(meshes As AegisMeshList, groupName As String)
            Me.Meshes = meshes
            Me.GroupName = groupName
        End Sub
    End Class

    Public Overridable Sub RequestMeshExport()
        Dim completed_meshes_For_export As AegisMeshList
        ' All exported meshes share this group name, which is also passed in the event arguments.
        Dim mesh_export_group_name As String = String.Format(My.Resources.UI_Strings.str_Exported_Meshes)
        Dim temp_AegisMeshList As New AegisMeshList
        For Each mesh As AegisMesh In GeneratedMeshes
            Dim ring = GetAssignedRing(mesh)
            ' Export names are "<mesh Id>_<ring Id>", with the resource text in place of the ring
            ' Id for unassigned meshes.
            Dim ring_Name As String = If(ring Is Nothing, My.Resources.UI_Strings.str_unassigned, ring.Id)
            Dim mesh_name As String = String.Format("{0}_{1}", mesh.Id, ring_Name)
            ' Each exported mesh is a new AegisMesh built from the source with its current color,
            ' so the colors reflect the assignments at export time.
            Dim new_completed_mesh = New AegisMesh(mesh, mesh.Color, mesh_name) With {
                        .GroupName = mesh_export_group_name
                        }
            new_completed_mesh.Type = AegisMesh.MeshType.Unspecified
            temp_AegisMeshList.Add(new_completed_mesh)
        Next
        completed_meshes_For_export = New AegisMeshList(temp_AegisMeshList.ToArray)
        Dim args As New ExportMeshesButtonClickedEventArgs(completed_meshes_For_export, mesh_export_group_name)
        RaiseEvent MeshExportRequested(Me, args)
    End Sub

    ''' <summary>
    ''' Public so callers can raise PropertyChanged for any property name.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub


#End Region
End Class
