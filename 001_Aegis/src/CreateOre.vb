' Builds a random ore body and a grid of drifts in a CAD viewport, and lets the user regenerate
' either one before keeping or discarding the result. Generating ore samples a 3D scalar field
' from randomly placed seed points and turns it into a red mesh held in oreMesh. Drift generation
' needs that mesh, because its bounding box centre anchors the pattern. Each drift becomes a
' straight path in driftList and an extruded gray mesh in oreList, and both are also added to the
' viewport. Closing with any result other than OK removes everything these fields track.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

Public Class CreateOre
    Private Viewport As CADViewportControl
    ''' <summary>
    ''' The generated ore mesh; CreateDrifts returns at once while it is Nothing.
    ''' </summary>
    Private oreMesh As CADMesh
    ''' <summary>
    ''' Holds the extruded drift meshes, not ore; DeleteTunnels removes exactly these from the
    ''' viewport.
    ''' </summary>
    Private oreList As List(Of CADMesh)
    ''' <summary>
    ''' Drift centre-line paths added to the viewport, removed again by DeleteDrifts.
    ''' </summary>
    Private driftList As List(Of CADLinearPath)

    ''' <summary>Generates an ore body and drifts into the given viewport.</summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        Me.Viewport = viewport
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles Cancel_Button.Click
        ' The FormClosing handler runs DeleteAll again after this, but by then the drift lists are
        ' already empty.
        DeleteAll()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OKButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Setting OK before closing is what keeps the generated objects, since the closing handler
        ' deletes them for any other result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CreateOreButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateOreButton.Click
        MainStatusLabel.Visible = True
        Me.MainProgressBar.Visible = True
        ' The form is disabled while generating; the DoEvents calls inside CreateOre keep the
        ' label and progress bar repainting while clicks are blocked.
        Me.Enabled = False
        ' Only the previous ore mesh is removed; drifts from an earlier run stay in the viewport
        ' until drifts are regenerated or everything is deleted.
        DeleteOre()
        CreateOre()
        Me.Enabled = True
        MainStatusLabel.Visible = False
        MainProgressBar.Visible = False
        Me.GenerateDriftsButton.Enabled = True
        OKButton.Enabled = True
    End Sub

    Private Sub CreateDriftsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateDriftsButton.Click
        MainStatusLabel.Visible = True
        MainProgressBar.Visible = True
        Me.Enabled = False
        ' Old drift meshes and paths are cleared first, so repeated clicks replace the pattern
        ' instead of stacking new drifts on top.
        DeleteTunnels()
        DeleteDrifts()
        CreateDrifts()
        Me.Enabled = True
        MainStatusLabel.Visible = False
        MainProgressBar.Visible = False
        Me.GenerateDriftsButton.Enabled = True
        OKButton.Enabled = True
    End Sub

    Private Sub CreateOre_Closing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Me.DialogResult = Windows.Forms.DialogResult.OK Then
            DeleteAll()
        End If
    End Sub

    Private Sub CreateOre_Closed(ByVal sender As Object, e As System.EventArgs) Handles Me.FormClosed
        ' The viewport is re-enabled on every close, whatever the dialog result.
        Viewport.Enabled = True
    End Sub

    Private Sub CreateOre()
        Dim ResolutionX, ResolutionY, ResolutionZ, Delta As Integer
        Randomize()
        ResolutionX = Me.XResolutionTextBox.IntegerValue
        ResolutionY = Me.YResolutionTextbox.IntegerValue
        ResolutionZ = Me.ZResolutionTextBox.IntegerValue
        Delta = Me.DeltaTextbox.IntegerValue
        ' Flat array with one value per grid node, indexed with x fastest, then y, then z.
        Dim values As Single() = New Single((ResolutionX * ResolutionY * ResolutionZ) - 1) {}
        Dim pointList As List(Of Point3) = New List(Of Point3)
        ' Rnd is in [0,1) and the assignment rounds to Integer, giving between 80 and 160 seed
        ' points.
        Dim pointcount As Integer = 80 + 80 * Rnd()
        For i As Integer = 1 To pointcount
            ' Seeds cluster around the grid centre: x within 40–60% of the grid's extent, y and z
            ' within 25–75%.
            Dim pt As Point3 = New Point3((0.4 + 0.2 * Rnd()) * ResolutionX * Delta, (0.25 + 0.5 * Rnd()) * ResolutionY * Delta, (0.25 + 0.5 * Rnd()) * ResolutionZ * Delta)
            pointList.Add(pt)
        Next
        ' Between 2 and 6 half-periods of a sine over the y range, used to bend the sample
        ' positions.
        Dim wyu As Single = 2 + Rnd() * 4
        Dim wzu As Single = 2 + Rnd() * 4
        Me.MainProgressBar.Minimum = 0
        Me.MainProgressBar.Maximum = ResolutionX - 1
        MainProgressBar.Value = 0
        For x As Integer = 0 To ResolutionX - 1
            ' For example, with ResolutionX = 11, x = 5 shows 50%.
            Me.MainStatusLabel.Text = "Generating chaff... " & (100 * x / (ResolutionX - 1)).ToString("0") & "%"

            System.Windows.Forms.Application.DoEvents()
            For y As Integer = 0 To ResolutionY - 1

                For z As Integer = 0 To ResolutionZ - 1
                    ' Each node is shifted by up to 2 units in x and z as a sine of its y index,
                    ' so the ore body winds along y.
                    Dim wy As Double = 2 * Math.Sin(wyu * Math.PI * y / (ResolutionY - 1))
                    Dim wz As Double = 2 * Math.Sin(wzu * Math.PI * y / (ResolutionY - 1))
                    Dim data As Point3 = New Point3(x * Delta + wy, y * Delta, z * Delta + wz)
                    Dim value As Double = 0.0
                    For Each pt As Point3 In pointList
                        Dim distance As Double = data.distanceTo(pt)
                        ' The field value is the sum of inverse distances to seeds within 16
                        ' cells. With Delta = 5, a seed 10 units away adds 0.1, and seeds 80 or
                        ' more units away add nothing.
                        If distance < 16 * Delta Then
                            value += 1 / distance
                        End If
                    Next
                    ' Index example: with ResolutionX = 10 and ResolutionY = 20, node (2, 3, 1) is
                    ' stored at 2 + 30 + 200 = 232.
                    values((x + y * ResolutionX + z * ResolutionX * ResolutionY)) = value
                Next
            Next
            MainProgressBar.Increment(1)
        Next
        Me.MainStatusLabel.Text = "Generating ore mesh..."
        System.Windows.Forms.Application.DoEvents()
        ' The sampled grid goes to the viewport's marchingCubes together with the resolutions,
        ' spacing and origin; the mesh it returns is wrapped as the ore.
        Dim m = Me.Viewport.marchingCubes(1, Point3.Origin, ResolutionX, ResolutionY, ResolutionZ, Delta, values, False)
        m.Color = System.Drawing.Color.Red
        ' The wrapper is constructed as Unspecified, and the initializer then sets its Type to
        ' Contact.
        Me.oreMesh = New AegisMesh(m, My.Resources.UI_Strings.Ore, AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Contact}
        Me.Viewport.CADMeshes.Add(Me.oreMesh)
    End Sub

    Private Sub CreateDrifts()
        If Me.oreMesh Is Nothing Then
            Return
        End If
        Me.MainStatusLabel.Text = "Generating drifts..."
        ' The lists are created lazily; the delete methods skip them both when Nothing and when
        ' empty.
        If Me.oreList Is Nothing Then
            Me.oreList = New List(Of CADMesh)
        End If

        If Me.driftList Is Nothing Then
            Me.driftList = New List(Of CADLinearPath)
        End If
        Dim driftLength As Integer = Me.DriftLengthTextbox.IntegerValue
        Dim driftSpacing As Integer = Me.DriftSpacingTextbox.IntegerValue

        Dim levelHeight As Integer = Me.LevelHeightTextbox.IntegerValue
        Dim levelCount As Integer = Me.LevelCountTextbox.IntegerValue
        Dim driftsPerLevel As Integer = Me.DriftsPerLevelTextbox.IntegerValue
        ' The azimuth is entered in degrees and converted to radians.
        Dim azimuth As Double = Me.DriftAzimuthTextbox.IntegerValue * Math.PI / 180
        Dim w As Double = (Me.oreMesh.BoundingBox.Item2.x + Me.oreMesh.BoundingBox.Item1.x) / 2 + Me.OffsetXTextbox.IntegerValue
        Dim h As Double = (Me.oreMesh.BoundingBox.Item2.y + Me.oreMesh.BoundingBox.Item1.y) / 2 + Me.OffsetYTextbox.IntegerValue


        Dim l As Double = (Me.oreMesh.BoundingBox.Item2.z + Me.oreMesh.BoundingBox.Item1.z) / 2 + Me.OffsetZTextbox.IntegerValue
        ' Half the drift length along the azimuth, with no z component: azimuth 0 points along +y
        ' and 90 along +x. Each drift runs from its midpoint minus this vector to its midpoint
        ' plus it.
        Dim driftDirection = New Vector3(driftLength / 2 * Math.Sin(azimuth), driftLength / 2 * Math.Cos(azimuth), 0)
        ' Step between neighbouring drifts on a level, driftSpacing long and turned 90 degrees
        ' from the drift direction.
        Dim driftNormDirection = New Vector3(driftSpacing * Math.Sin(azimuth + Math.PI / 2), driftSpacing * Math.Cos(azimuth + Math.PI / 2), 0)
        ' levelOffset comes from driftsPerLevel and bounds the i loop; driftOffset comes from
        ' levelCount and bounds the j loop.
        Dim levelOffset As Integer = (driftsPerLevel \ 2)
        Dim driftOffset As Integer = (levelCount \ 2)
        Dim levelStart As Integer = 0 - levelOffset
        Dim levelEnd As Integer = levelOffset
        Dim driftStart As Integer = 0 - driftOffset
        Dim driftEnd As Integer = driftOffset
        ' Even counts shift the range up one step so it still has that many entries: 4 drifts per
        ' level gives i from -1 to 2, while 3 gives -1 to 1.
        If driftsPerLevel Mod 2 = 0 Then
            levelStart = 0 - levelOffset + 1
            levelEnd = levelOffset
        End If
        If levelCount Mod 2 = 0 Then
            driftStart = 0 - driftOffset + 1
            driftEnd = driftOffset
        End If
        ' The centre of the ore's bounding box plus offsets is used as the coordinates of the
        ' pattern centre.
        Dim driftMidpoint As Point3 = New Point3(w, h, l)
        Dim tunnel As List(Of Point3) = New List(Of Point3)
        For i As Integer = levelStart To levelEnd
            For j As Integer = driftStart To driftEnd
                ' Midpoints are collected with i outer and j inner, so drift numbering runs
                ' through every level of one horizontal position before moving to the next.
                tunnel.Add(driftMidpoint + i * driftNormDirection + j * levelHeight * Vector3.Up)
            Next
        Next
        Randomize()
        Dim r As Random = New Random()
        ' x stays 1, so each jitter moves a point by less than one unit.
        Dim x As Integer = 1
        Dim y As Integer = 1
        For Each vx As Point3 In tunnel
            Dim driftName As String = String.Format("Drift {0}", y)
            Dim vr As Point3 = vx - driftDirection
            Dim vl As Point3 = vx + driftDirection
            ' The two ends are jittered independently, so drifts end up slightly out of line with
            ' each other and with the grid.
            vr = jitterPoint(vr, x, r)
            vl = jitterPoint(vl, x, r)
            Dim path As AegisPath = New AegisPath({vr, vl}, Color.Black, driftName, My.Resources.UI_Strings.str_Drift)
            Me.Viewport.CADPaths.Add(path)
            Me.driftList.Add(path)

            ' The path is extruded into a gray Void mesh tracked in oreList, separate from the
            ' path in driftList, so the two delete methods remove them independently.
            Dim m = Me.Viewport.extrude(path)
            m.Color = Color.Gray
            Dim driftMesh As AegisMesh = New AegisMesh(m, driftName, AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Void}
            Me.Viewport.CADMeshes.Add(driftMesh)
            Me.oreList.Add(driftMesh)
            y += 1
        Next
    End Sub

    Private Function jitterPoint(v1 As Point3, translate As Double, r As Random) As Point3
        If v1 Is Nothing Then
            Return Nothing
        End If
        ' Next(0, 4) returns 0 to 3. Cases 0–2 push one axis by up to translate, case 3 pushes all
        ' three, and Case Else is never reached.
        Select Case r.Next(0, 4)
            Case 0
                Dim x As Double = v1.x + translate * r.NextDouble()
                Return New Point3(x, v1.y, v1.z)
            Case 1
                Dim y As Double = v1.y + translate * r.NextDouble()
                Return New Point3(v1.x, y, v1.z)
            Case 2
                Dim z As Double = v1.z + translate * r.NextDouble()
                Return New Point3(v1.x, v1.y, z)
            Case 3
                Dim x As Double = v1.x + translate * r.NextDouble()
                Return New Point3(v1.x + translate * r.NextDouble(), v1.y + translate * r.NextDouble(), v1.z + translate * r.NextDouble())
            Case Else
                Return v1
        End Select
    End Function

    Private Sub DeleteAll()
        DeleteOre()
        DeleteDrifts()
        DeleteTunnels()
        ' With nothing left to keep or extend, OK and drift generation stay disabled until ore is
        ' generated again.
        OKButton.Enabled = False
        GenerateDriftsButton.Enabled = False
    End Sub

    Private Sub DeleteDrifts()
        ' Only paths the viewport still holds are removed, and the list is cleared afterwards
        ' either way.
        If Me.driftList IsNot Nothing AndAlso Me.driftList.Count > 0 Then
            Me.MainStatusLabel.Text = "Deleting old drift path..."
            ' The progress bar runs from 1 to the item count and advances once per item.
            Me.MainProgressBar.Minimum = 1
            Me.MainProgressBar.Maximum = Me.driftList.Count
            For Each path As CADLinearPath In Me.driftList
                If Me.Viewport.CADPaths.Contains(path) Then Me.Viewport.CADPaths.Remove(path)
                Me.MainProgressBar.Increment(1)
            Next
            Me.driftList.Clear()
            Me.MainStatusLabel.Text = "Deleing drift mesh..."
        End If

    End Sub

    Private Sub DeleteTunnels()
        If Me.oreList IsNot Nothing AndAlso Me.oreList.Count > 0 Then
            Me.MainStatusLabel.Text = "Deleting old tunnels..."
            Me.MainProgressBar.Minimum = 1
            Me.MainProgressBar.Maximum = Me.oreList.Count
            For Each Drift As CADMesh In Me.oreList
                If Me.Viewport.CADMeshes.Contains(Drift) Then
                    Me.Viewport.CADMeshes.Remove(Drift)
                End If
                Me.MainProgressBar.Increment(1)
            Next
            Me.oreList.Clear()
            Me.MainStatusLabel.Text = "Old tunnels deleted."
        End If
    End Sub

    ''' <summary>
    ''' Removes the ore mesh from the viewport; drifts and paths are handled by the other delete
    ''' methods.
    ''' </summary>
    Private Sub DeleteOre()
        If Me.oreMesh IsNot Nothing Then
            Me.MainStatusLabel.Text = "Deleting old ore..."
            If Me.Viewport.CADMeshes.Contains(Me.oreMesh) Then
                Me.Viewport.CADMeshes.Remove(Me.oreMesh)
                Me.oreMesh = Nothing
            End If
            Me.MainStatusLabel.Text = "Old ore deleted."
        End If

    End Sub
End Class
