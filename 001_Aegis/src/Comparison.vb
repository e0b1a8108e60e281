Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports UUBase.Common.Math.Geometry

''' <summary>
''' A comparison of the break of two sets of blasts (the left and the right, each from one scenario of the
''' project). Both sides' break meshes are laid on one voxel grid of the chosen resolution over their common
''' extent; the grids of each side, their intersection and their differences follow, each also split into
''' ore and host rock by the project's contact and void meshes. Volumes are in cubic metres (cells times the
''' cell volume), tonnages use the project's ore and host-rock densities. Only the name and the resolution
''' are saved; the grids are worked out again by <see cref="Compare"/>.
''' </summary>
Public Class Comparison
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Written first by Write; Read reads this number back but sets nothing from it.
    ''' </summary>
    Private Const DataVersion As Integer = 1
    ''' <summary>
    ''' Edge of a grid cell in metres, so a new comparison has cells of 1 cubic metre.
    ''' </summary>
    Public Const DefaultResolution As Double = 1.0

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised on the thread that runs Compare, at ratios 0, 0.3, 0.6, 0.8 and 1, so a handler that
    ''' touches UI controls has to marshal the call itself.
    ''' </summary>
    Public Event Progress(sender As Object, e As ComparisonProgressEventArgs)

    Private _id As String
    Private _resolution As Double = DefaultResolution
    ''' <summary>
    ''' False until Compare finishes; Read leaves it False, because only the name and resolution are
    ''' saved and the grids must be worked out again.
    ''' </summary>
    Private _upToDate As Boolean

#Region "Nested types"
    ''' <summary>
    ''' Carries one progress report of Compare: how much is done and a text for the current step.
    ''' </summary>
    Public Class ComparisonProgressEventArgs
        Inherits EventArgs

        ''' <summary>Part done, 0 to 1 (NaN: unknown).</summary>
        Public ReadOnly Property Ratio As Double
        ''' <summary>What the comparison is doing.</summary>
        Public ReadOnly Property Task As String

        Public Sub New(ratio As Double, task As String)
            Me.Ratio = ratio
            Me.Task = task
        End Sub
    End Class

    ''' <summary>A comparison that cannot be made (a side without blasts or break, a bad resolution).</summary>
    Public Class ComparisonException
        Inherits Exception

        ''' <summary>
        ''' Thrown by Compare before any grid is built, so the previous results stay in place.
        ''' </summary>
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Takes only the name; the project and blasts are set afterwards, as when Read fills in a
    ''' saved comparison.
    ''' </summary>
    Public Sub New(id As String)
        _id = id
    End Sub

    ''' <summary>
    ''' ToArray copies each side's blasts when the comparison is made, so later changes to the
    ''' caller's sequences do not reach it; a Nothing sequence makes ToArray throw.
    ''' </summary>
    Public Sub New(id As String, project As Project, leftBlasts As IEnumerable(Of Blast), rightBlasts As IEnumerable(Of Blast))
        Me.New(id)
        Me.Project = project
        Me.LeftBlasts = leftBlasts.ToArray()
        Me.RightBlasts = rightBlasts.ToArray()
    End Sub

#Region "What is compared"
    Public Property ID As String
        Get
            Return _id
        End Get
        Set(value As String)
            ' Setting the same name again raises no PropertyChanged.
            If _id = value Then Return
            _id = value
            OnPropertyChanged(NameOf(ID))
        End Set
    End Property

    Public Property Project As Project
    Public Property LeftBlasts As Blast()
    Public Property RightBlasts As Blast()

    ''' <summary>The edge of a grid cell (metres). A change makes the comparison out of date.</summary>
    Public Property Resolution As Double
        Get
            Return _resolution
        End Get
        Set(value As Double)
            ' Setting the same value again keeps the grids up to date.
            If _resolution = value Then Return
            _resolution = value
            ' Set before Resolution's own PropertyChanged, so a listener for that event already
            ' sees UpToDate as False.
            UpToDate = False
            OnPropertyChanged(NameOf(Resolution))
        End Set
    End Property

    ''' <summary>Whether the grids are those of the blasts and resolution as they are now.</summary>
    Public Property UpToDate As Boolean
        Get
            Return _upToDate
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only on a real change, so Compare's final UpToDate = True
            ' raises nothing when the flag was already True.
            If _upToDate = value Then Return
            _upToDate = value
            OnPropertyChanged(NameOf(UpToDate))
        End Set
    End Property

    Public ReadOnly Property IsUpToDate As Boolean
        Get
            Return UpToDate
        End Get
    End Property
#End Region

#Region "Results"
    ''' <summary>
    ''' Nothing until Compare runs; each count then treats a missing grid as 0 cells.
    ''' </summary>
    Public Property LeftGrid As BooleanGrid
    Public Property RightGrid As BooleanGrid
    Public Property IntersectionGrid As BooleanGrid
    Public Property LeftMinusRightGrid As BooleanGrid
    Public Property RightMinusLeftGrid As BooleanGrid
    Public Property IntersectionOreGrid As BooleanGrid
    Public Property IntersectionHostGrid As BooleanGrid
    Public Property LeftMinusRightOreGrid As BooleanGrid
    Public Property LeftMinusRightHostGrid As BooleanGrid
    Public Property RightMinusLeftOreGrid As BooleanGrid
    Public Property RightMinusLeftHostGrid As BooleanGrid

    ''' <summary>The box of the grid.</summary>
    Public Property BoundingBox As Mesh

    ''' <summary>Break meshes that could not be laid on the grid without doubt.</summary>
    Public Property ErrorMeshes As New List(Of AegisMesh)

    ''' <summary>Whether any grid of the comparison may hold errors (a mesh not closed, ...).</summary>
    Public Property PotentialErrors As Boolean

    ''' <summary>
    ''' Volume of one cell: the product of the lengths of the grid's three cell vectors. Compare
    ''' makes all three equal to the resolution, so a resolution of 0.5 gives 0.125 cubic metres. It
    ''' is NaN before Compare, so every volume and tonnage is NaN then, even though the counts are
    ''' 0.
    ''' </summary>
    Private ReadOnly Property CellVolume As Double
        Get
            If LeftGrid Is Nothing Then Return Double.NaN
            Return LeftGrid.UVector.magnitude * LeftGrid.VVector.magnitude * LeftGrid.WVector.magnitude
        End Get
    End Property

    Private Shared Function Count(grid As BooleanGrid) As Long
        Return If(grid Is Nothing, 0, grid.SolidCount)
    End Function

    ''' <summary>
    ''' NaN when the project has no such rock; the NaN then carries through every sum built on that
    ''' tonnage.
    ''' </summary>
    Private Function Density(rock As UUBase.Common.Core.Rock) As Double
        Return If(rock Is Nothing, Double.NaN, rock.Density)
    End Function

    Public ReadOnly Property LeftMinusRightCount As Long
        Get
            Return Count(LeftMinusRightGrid)
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightOreCount As Long
        Get
            Return Count(LeftMinusRightOreGrid)
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightHostCount As Long
        Get
            Return Count(LeftMinusRightHostGrid)
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftCount As Long
        Get
            Return Count(RightMinusLeftGrid)
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftOreCount As Long
        Get
            Return Count(RightMinusLeftOreGrid)
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftHostCount As Long
        Get
            Return Count(RightMinusLeftHostGrid)
        End Get
    End Property
    Public ReadOnly Property TotalDifferenceCount As Long
        Get
            ' The cells in only one of the two breaks. Volumes and tonnages below are built the
            ' same way: count times CellVolume, then volume times density.
            Return LeftMinusRightCount + RightMinusLeftCount
        End Get
    End Property

    Public ReadOnly Property LeftMinusRightVolume As Double
        Get
            Return LeftMinusRightCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightOreVolume As Double
        Get
            Return LeftMinusRightOreCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightHostVolume As Double
        Get
            Return LeftMinusRightHostCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftVolume As Double
        Get
            Return RightMinusLeftCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftOreVolume As Double
        Get
            Return RightMinusLeftOreCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftHostVolume As Double
        Get
            Return RightMinusLeftHostCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property TotalDifferenceVolume As Double
        Get
            Return TotalDifferenceCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property TotalOreVolumeDifference As Double
        Get
            Return LeftMinusRightOreVolume + RightMinusLeftOreVolume
        End Get
    End Property
    Public ReadOnly Property TotalHostVolumeDifference As Double
        Get
            Return LeftMinusRightHostVolume + RightMinusLeftHostVolume
        End Get
    End Property

    Public ReadOnly Property LeftMinusRightOreTonnage As Double
        Get
            ' Project?. yields Nothing without a project, so the tonnage is NaN rather than an
            ' error.
            Return LeftMinusRightOreVolume * Density(Project?.Ore)
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightHostTonnage As Double
        Get
            Return LeftMinusRightHostVolume * Density(Project?.HostRock)
        End Get
    End Property
    Public ReadOnly Property LeftMinusRightTonnage As Double
        Get
            Return LeftMinusRightOreTonnage + LeftMinusRightHostTonnage
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftOreTonnage As Double
        Get
            Return RightMinusLeftOreVolume * Density(Project?.Ore)
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftHostTonnage As Double
        Get
            Return RightMinusLeftHostVolume * Density(Project?.HostRock)
        End Get
    End Property
    Public ReadOnly Property RightMinusLeftTonnage As Double
        Get
            Return RightMinusLeftOreTonnage + RightMinusLeftHostTonnage
        End Get
    End Property
    Public ReadOnly Property TotalOreTonnageDifference As Double
        Get
            Return LeftMinusRightOreTonnage + RightMinusLeftOreTonnage
        End Get
    End Property
    Public ReadOnly Property TotalHostTonnageDifference As Double
        Get
            Return LeftMinusRightHostTonnage + RightMinusLeftHostTonnage
        End Get
    End Property
    Public ReadOnly Property TotalTonnageDifference As Double
        Get
            Return TotalOreTonnageDifference + TotalHostTonnageDifference
        End Get
    End Property

    Public ReadOnly Property IntersectionCount As Long
        Get
            Return Count(IntersectionGrid)
        End Get
    End Property
    Public ReadOnly Property IntersectionOreCount As Long
        Get
            Return Count(IntersectionOreGrid)
        End Get
    End Property
    Public ReadOnly Property IntersectionHostCount As Long
        Get
            Return Count(IntersectionHostGrid)
        End Get
    End Property
    Public ReadOnly Property IntersectionVolume As Double
        Get
            Return IntersectionCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property IntersectionOreVolume As Double
        Get
            Return IntersectionOreCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property IntersectionHostVolume As Double
        Get
            Return IntersectionHostCount * CellVolume
        End Get
    End Property
    Public ReadOnly Property IntersectionOreTonnage As Double
        Get
            Return IntersectionOreVolume * Density(Project?.Ore)
        End Get
    End Property
    Public ReadOnly Property IntersectionHostTonnage As Double
        Get
            Return IntersectionHostVolume * Density(Project?.HostRock)
        End Get
    End Property
    Public ReadOnly Property IntersectionTonnage As Double
        Get
            Return IntersectionOreTonnage + IntersectionHostTonnage
        End Get
    End Property

    ''' <summary>The share of the union of both breaks that both hold (percent).</summary>
    Public ReadOnly Property MatchPercent As Double
        Get
            ' The union is counted as the intersection plus both differences. For example, 600
            ' shared cells and 400 differing cells give 100 × 600 / 1000 = 60 percent.
            Dim union As Long = IntersectionCount + TotalDifferenceCount
            ' Without any solid cell, for example before Compare, there is no share to give.
            If union = 0 Then Return Double.NaN
            Return 100.0 * IntersectionCount / union
        End Get
    End Property

    ''' <summary>
    ''' Whether both sides start from the same voids: the blasts fired before each side in its scenario left
    ''' breaks of the same names.
    ''' </summary>
    Public ReadOnly Property PreBlastVoidEquality As Boolean
        Get
            ' SequenceEqual checks both the names and their order. Two sides without blasts both
            ' give empty lists and so count as equal.
            Return PriorBreaks(LeftBlasts).SequenceEqual(PriorBreaks(RightBlasts))
        End Get
    End Property

    ''' <summary>
    ''' Takes the lowest blast index of the side and lists, by index, the break mesh ids of the
    ''' blasts in the first blast's scenario that come before it. For example, side blasts with
    ''' indices 3 and 5 give the breaks of blasts 0 to 2 that have one. Blasts without a break are
    ''' left out.
    ''' </summary>
    Private Shared Function PriorBreaks(blasts As Blast()) As List(Of String)
        If blasts Is Nothing OrElse blasts.Length = 0 Then Return New List(Of String)
        Dim first As Integer = blasts.Min(Function(b) b.Index)
        Return (From b In blasts(0).Scenario.Blasts Where b.Index < first AndAlso b.BreakMesh IsNot Nothing
                Order By b.Index Select b.BreakMesh.Id).ToList()
    End Function
#End Region

#Region "Comparing"
    ''' <summary>
    ''' Blasts without a break are skipped, so a side can have blasts and still give an empty list;
    ''' Compare rejects that case.
    ''' </summary>
    Private Shared Function BreakMeshes(blasts As Blast()) As List(Of Mesh)
        Return (From b In blasts Where b.BreakMesh IsNot Nothing Select CType(b.BreakMesh, Mesh)).ToList()
    End Function

    ''' <summary>Works out the grids of both sides, their intersection and differences, in ore and host rock.</summary>
    Public Sub Compare(cancellationToken As CancellationToken)
        ' Every check runs before the first Progress event and before any result is replaced.
        If LeftBlasts Is Nothing OrElse LeftBlasts.Length = 0 OrElse RightBlasts Is Nothing OrElse RightBlasts.Length = 0 Then
            Throw New ComparisonException(My.Resources.UI_Strings.str_Comparison_needs_blasts_on_both_sides)
        End If
        ' Written as Not (> 0) so that a NaN resolution is rejected along with zero and negative
        ' ones.
        If Not (_resolution > 0) Then Throw New ComparisonException(My.Resources.UI_Strings.str_Comparison_resolution_must_be_positive)
        Dim leftMeshes = BreakMeshes(LeftBlasts)
        Dim rightMeshes = BreakMeshes(RightBlasts)
        If leftMeshes.Count = 0 OrElse rightMeshes.Count = 0 Then
            Throw New ComparisonException(My.Resources.UI_Strings.str_Comparison_needs_a_break_on_both_sides)
        End If

        RaiseEvent Progress(Me, New ComparisonProgressEventArgs(0, My.Resources.UI_Strings.str_Comparison_building_grids))
        ' One box over the points of both sides, so both grids share an origin and a size and
        ' their cells line up one to one for Intersection and Minus.
        Dim box As New AxisAlignedBoundingBox3()
        For Each m In leftMeshes.Concat(rightMeshes)
            box.Update(New AxisAlignedBoundingBox3(m.Points))
        Next
        Dim min As Point3 = box.Min
        Dim max As Point3 = box.Max
        ' Cells along X: the extent over the resolution, rounded up, plus one. An extent of 10.2 m
        ' at 1 m gives 11 + 1 = 12 cells, covering 12 m from min. A zero extent gives 1 cell.
        Dim uRes As Integer = Math.Max(1, CInt(Math.Ceiling((max.X - min.X) / _resolution)) + 1)
        Dim vRes As Integer = Math.Max(1, CInt(Math.Ceiling((max.Y - min.Y) / _resolution)) + 1)
        Dim wRes As Integer = Math.Max(1, CInt(Math.Ceiling((max.Z - min.Z) / _resolution)) + 1)
        Dim u As New Vector3(_resolution, 0, 0)
        Dim v As New Vector3(0, _resolution, 0)
        Dim w As New Vector3(0, 0, _resolution)
        ' The box ends at min plus cells times resolution, so it can reach past the meshes by up
        ' to a cell on each axis.
        BoundingBox = Mesh.CreateBox(min, New Point3(min.X + uRes * _resolution, min.Y + vRes * _resolution, min.Z + wRes * _resolution))

        ' The cancellation token is passed into grid building. A cancel that is not thrown there
        ' is caught by the check after the right grid.
        LeftGrid = BooleanGrid.CreateGridFaultTollerant(min, u, v, w, uRes, vRes, wRes, leftMeshes, cancellationToken)
        RaiseEvent Progress(Me, New ComparisonProgressEventArgs(0.3, My.Resources.UI_Strings.str_Comparison_building_grids))
        RightGrid = BooleanGrid.CreateGridFaultTollerant(min, u, v, w, uRes, vRes, wRes, rightMeshes, cancellationToken)
        cancellationToken.ThrowIfCancellationRequested()
        RaiseEvent Progress(Me, New ComparisonProgressEventArgs(0.6, My.Resources.UI_Strings.str_Comparison_comparing))

        ' The three set operations need both grids finished first, so they come only after the
        ' cancellation check.
        IntersectionGrid = LeftGrid.Intersection(RightGrid)
        LeftMinusRightGrid = LeftGrid.Minus(RightGrid)
        RightMinusLeftGrid = RightGrid.Minus(LeftGrid)

        ErrorMeshes = New List(Of AegisMesh)
        ' Carries over any doubt from either grid; the ore and host split adds its own error
        ' meshes further down.
        PotentialErrors = LeftGrid.PotentialErrors OrElse RightGrid.PotentialErrors
        ' Void and contact meshes come from the project's CAD meshes; without a project, both
        ' lists are empty.
        Dim projectMeshes = If(Project Is Nothing, New List(Of AegisMesh), Project.CADMeshes.OfType(Of AegisMesh)().ToList())
        Dim volumes As New VolumeCalculationModule(projectMeshes.Where(Function(m) m.Type = AegisMesh.MeshType.Void).ToList(),
                                                   projectMeshes.Where(Function(m) m.Type = AegisMesh.MeshType.Contact).ToList())
        ' The intersection and both differences are each split into ore cells and host-rock cells
        ' by the same module, so the three splits use the same void and contact meshes.
        Dim split = volumes.GetOreVsHostRockVolumes(IntersectionGrid, cancellationToken)
        IntersectionOreGrid = split.OreGridCavity
        IntersectionHostGrid = split.HostRockGridCavity
        RaiseEvent Progress(Me, New ComparisonProgressEventArgs(0.8, My.Resources.UI_Strings.str_Comparison_comparing))
        split = volumes.GetOreVsHostRockVolumes(LeftMinusRightGrid, cancellationToken)
        LeftMinusRightOreGrid = split.OreGridCavity
        LeftMinusRightHostGrid = split.HostRockGridCavity
        split = volumes.GetOreVsHostRockVolumes(RightMinusLeftGrid, cancellationToken)
        RightMinusLeftOreGrid = split.OreGridCavity
        RightMinusLeftHostGrid = split.HostRockGridCavity
        If split.ErrorMeshes IsNot Nothing Then ErrorMeshes.AddRange(split.ErrorMeshes)
        PotentialErrors = PotentialErrors OrElse ErrorMeshes.Count > 0

        RaiseEvent Progress(Me, New ComparisonProgressEventArgs(1, My.Resources.UI_Strings.str_Comparison_comparing))
        ' Set only when every step has finished. An exception or a cancel leaves the flag as it
        ' was, even if some grids were already replaced.
        UpToDate = True
    End Sub
#End Region

#Region "Saving"
    ''' <summary>Reads what <see cref="Write"/> wrote (the blasts are read by the project before).</summary>
    Public Sub Read(input As Stream)
        ' The fields are read in the order Write wrote them: version, name, resolution. The reader
        ' is not disposed, so the stream stays open for whatever the project reads next.
        Dim reader As New BinaryReader(input)
        reader.ReadInt32() ' data version
        _id = reader.ReadString()
        _resolution = reader.ReadDouble()
    End Sub

    Public Sub Write(output As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As New BinaryWriter(output)
        writer.Write(DataVersion)
        ' A Nothing name is saved as an empty string, so after Read the name is empty, not
        ' Nothing.
        writer.Write(If(_id, String.Empty))
        writer.Write(_resolution)
        ' Flushes without closing, so the caller can go on writing to the same stream.
        writer.Flush()
    End Sub
#End Region

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The name is shown wherever the comparison is turned into text, such as in lists.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _id
    End Function
End Class
