' Debug handlers that test mesh selection, generate synthetic contact and void meshes, show a
' toast notification and clear project parameters. Button7 puts the shared state manager into a
' two-mesh selection state and hides the form. A StateEnded handler then restores the form and
' checks the selection. Button8 fills a scalar grid, turns it into a contact mesh through the
' viewport's marchingCubes, and then extrudes a lattice of straight paths into void meshes. Both
' rely on sm and cv being assigned beforehand.
Imports System.Threading
Imports DevComponents.DotNetBar
Imports Aegis.Analytics
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.SuperGrid
Imports DevExpress.Utils.Frames
Imports Newtonsoft.Json
Imports calmeZo.Licensing
Imports calmeZo.Licensing.Common
Imports calmeZo.Globalization
Imports calmeZo.Aegis.UI
Imports calmeZo.Data.Common.Interface
Imports Lansaren.Api
Imports Lansaren.Data
Imports CalteNor.Notification
Imports UUBase
Imports UUBase.Common.Math.Geometry
Imports UUBase.Serializers
Imports UU_CAD
Imports DevComponents.Editors
Imports ProjectTree.Interface


Partial Public Class DebugForm
    Inherits ChildFormSuperClass


    Dim sm As StateManager
    Private cv As CADViewportControl
    Private mesh As CADMesh

    ''' <summary>
    ''' The singleton's selection set is cleared first, so that picks from an earlier run do not
    ''' count toward the two meshes required.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        SelectMeshState.getInstance().SelectionSet.Clear()
        SelectMeshState.getInstance().Message = "Select two meshes"
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 2
        sm.SetState(SelectMeshState.getInstance())
        AddHandler sm.StateEnded, AddressOf stateEndedHandlerButton7
        cv.Enabled = True
        Me.Visible = False
        mesh = Nothing
    End Sub

    ''' <summary>
    ''' The handler detaches itself, so each Button7 click leaves at most one subscription. With two
    ''' or more meshes selected it only reports status.
    ''' </summary>
    Private Sub stateEndedHandlerButton7(ByVal endedState As UIState)
        Me.Visible = True
        RemoveHandler sm.StateEnded, AddressOf stateEndedHandlerButton7
        If SelectMeshState.getInstance().SelectionSet.Count < 2 Then
            OutputTextbox.Text = "Select two TIN meshes"
            Exit Sub
        End If

        OutputTextbox.Text = "Splitting meshes..."
        Application.DoEvents()
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        Randomize()

        ' The grid has 32 × 128 × 64 = 262,144 samples. At res 2 it spans 64 × 256 × 128 units.
        Dim nx = 32
        Dim ny = 128
        Dim nz = 64
        Dim res = 2
        Dim values(nx * ny * nz - 1) As Single
        Dim centers As New List(Of Point3)

        ' This places 80 to 160 centers. x stays within 40–60% of the width, and y and z stay
        ' within the middle half of their extents.
        For p = 1 To CInt(80 + 80 * Rnd())
            Dim randomCenter = New Point3((0.4 + 0.2 * Rnd()) * nx * res, (0.25 + 0.5 * Rnd()) * ny * res, (0.25 + 0.5 * Rnd()) * nz * res)
            centers.Add(randomCenter)
        Next

        Dim freqY = 2 + Rnd() * 4
        Dim freqZ = 2 + Rnd() * 4

        For ix = 0 To nx - 1
            ' Progress runs from 0 to 100 because it divides by nx - 1 = 31; ix = 31 gives 100.
            Dim progress As Double = 100 * ix / (nx - 1)
            OutputTextbox.Text = String.Format("Iteration for depth: {0}", progress.ToString("F3"))
            Application.DoEvents()

            For iy = 0 To ny - 1
                For iz = 0 To nz - 1
                    ' Both offsets depend only on iy, so each y-slice shifts sideways by up to 2
                    ' units. The frequencies of 2–6 give 1 to 3 full sine periods along y.
                    Dim offsetX = 2.0 * Math.Sin(freqY * Math.PI * iy / (ny - 1))
                    Dim offsetZ = 2.0 * Math.Sin(freqZ * Math.PI * iy / (ny - 1))
                    Dim point = New Point3(ix * res + offsetX, CDbl(iy * res), iz * res + offsetZ)
                    Dim intensity = 0.0

                    For Each center As Point3 In centers
                        Dim distance = point.distanceTo(center)
                        ' Only centers within 32 units add 1/distance, so the field is a truncated
                        ' sum of inverse distances.
                        If distance < 16 * res Then
                            intensity += 1 / distance
                        End If
                    Next

                    ' The index is x-fastest: ix + iy·32 + iz·4096. For example, (1, 2, 3) maps to
                    ' 1 + 64 + 12288 = 12353.
                    values(ix + iy * nx + iz * nx * ny) = CSng(intensity)
                Next
            Next
        Next

        OutputTextbox.Text = OutputTextbox.Text + String.Format("Building contact mesh...{0}", Environment.NewLine)
        Application.DoEvents()

        ' The field is contoured at an iso level of 1.0 from the origin, using the same grid
        ' dimensions and spacing as the values array.
        Dim newMesh As CADMesh = cv.marchingCubes(1.0, Point3.Origin, nx, ny, nz, res, values, False)
        newMesh.Color = Color.Red
        cv.CADMeshes.Add(New AegisMesh(newMesh, "Contact", AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Contact})

        Dim voidNumber = 1
        ' y takes 40, 56, 72 and 88, and z takes 20 and 40, which gives 8 voids. Rnd() - 1 lies in
        ' [-1, 0), so each endpoint shifts by between 0 and -2 units.
        For y = 40 To ny - 40 Step 16
            For z = 20 To nz - 16 Step 20
                Dim voidName = String.Format("Void {0}", voidNumber.ToString())
                voidNumber += 1
                Dim voidPath = New AegisPath(New Point3() {
                                                 New Point3(0.0, y * res + 2 * (Rnd() - 1), z * res + 2 * (Rnd() - 1)),
                                                 New Point3(nx * res, y * res + 2 * (Rnd() - 1), z * res + 2 * (Rnd() - 1))},
                                             Color.Black, voidName, "")
                cv.CADPaths.Add(voidPath)
                ' Each void path runs across the full width from x = 0 to 64, and its extrusion
                ' reuses the newMesh variable.
                newMesh = cv.extrude(voidPath)
                newMesh.Color = Color.Gray
                cv.CADMeshes.Add(New AegisMesh(newMesh, voidName, AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.Void})
            Next
        Next

        OutputTextbox.Text = OutputTextbox.Text + String.Format("Done.{0}", Environment.NewLine)
    End Sub


    ''' <summary>
    ''' Each call appends one line and pumps messages so the text shows immediately.
    ''' </summary>
    Private Sub AppendOutput(ByVal a As String)
        OutputTextbox.Text = OutputTextbox.Text + a + Environment.NewLine
        Application.DoEvents()
    End Sub


    Private Sub Button11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click
        ' The text mentions five seconds, but the value only formats the message.
        NotificationManager.DisplaySingleFaddingNotification("Basic (Without Timeout)",
                                                             String.Format("Irreversible deposits. This toast will close after {0} seconds.",
                                                                           5), My.Resources.AEGIS_48X48, Me)
    End Sub


    Private Sub Button2_click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Five parameter sets on the active project are cleared without confirmation.
        _global.ActiveProject.StopeLayoutParameters = Nothing
        _global.ActiveProject.DrillingParameters = Nothing
        _global.ActiveProject.Drill = Nothing
        _global.ActiveProject.LoadingParameters = Nothing
        _global.ActiveProject.PrimingParameters = Nothing
        OutputTextbox.Text = "Deleted"
    End Sub
End Class
