' Debug-form handlers for ring and hole tests. They export the active ring set's rings to DXF
' files, list hole points and angles, flip a hole-layout display flag, reverse a ring plane, and
' open tool forms. Twelve of the fourteen handlers clear panel_preview first and then put a
' BasicDebugOutputControl or a form into it. The form-opening handlers all follow the same order:
' qtz(sender), then clear the panel, then build the form and pass it to qty. Ring data comes from
' _global's active project, scenario and ring set, or from its InteractionObject.
Imports DevComponents.DotNetBar
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports UUBase
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Extensions
Imports System.Drawing
Imports Newtonsoft.Json
Imports Aegis.Extensions
Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    Private qmv As UU_CAD.CADViewportControl

#Region "Test Events Handars"

    ''' <summary>
    ''' Builds an IREDES stope from the active ring set, with one IREDES ring per ring entity and a
    ''' drill copied from the ring set's drill. It then looks up a void mesh and adds it to the
    ''' viewport. Finally it writes one DXF file per ring, holding each hole as a pivot-to-toe
    ''' polyline plus a closed outline polyline.
    ''' </summary>
    Private Sub ExportRingDxfFiles(ByVal sender As Object, ByVal e As EventArgs)
        ' Here a True result from the check cancels the export; ListSelectedRingHolePoints and
        ' ReverseActiveRingPlane cancel on False instead.
        If k.agb.awqb(3112) Then Exit Sub
        Dim rs As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        Dim stope As New IREDES.Core.Stope(rs.ID)
        stope.Drill = New IREDES.Core.Drill(rs.Drill.Manufacturer, rs.Drill.ID, rs.Drill.IREDESTransformation)
        For Each ringEnt As RingEntity In rs.RingEntities
            ' One ring entity with an empty Id ends the whole export before any file is written,
            ' and no message is shown.
            If String.IsNullOrEmpty(ringEnt.Id) Then Exit Sub
            stope.Rings.Add(ringEnt.ToIREDESRing)
        Next
        ' An empty ring set exits here, so RingEntities(0) on the next lines has at least one
        ' entry.
        If stope Is Nothing OrElse stope.Rings.Count = 0 Then Exit Sub
        'get the void mesh of that ring
        Dim voidMeshes As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
        ' The probe segment runs from the first hole's pivot to its collar on the first ring
        ' entity only; the mesh it hits is used for the whole set.
        Dim probe As New LineSegment(rs.RingEntities(0).FindPivot(rs.RingEntities(0).Ring.Holes(0)), rs.RingEntities(0).Ring.Holes(0).Collar)
        Dim re As UU_CAD.CADMesh = Nothing
        ' The first void mesh in enumeration order with at least one intersection wins; later
        ' meshes are not tested.
        For Each voidMesh As AegisMesh In voidMeshes
            If Intersections.IntersectionLineSegmentMesh(probe, voidMesh).Count > 0 Then
                re = voidMesh
                Exit For
            End If
        Next
        ' The mesh is added to the viewport before any DXF file is written, so it stays shown even
        ' if a later ring throws.
        Me.m_viewport.CADMeshes.Add(re)

        ' Each file path is this string concatenated directly with the ring name and a suffix,
        ' with no separator inserted.
        Dim dir As String = k.agb.awqd(40068)
        ' A single DXFDocument is reused for every ring; each Write call gets its own freshly
        ' built polyline list.
        Dim tdoc As New UU_IO.DXF.DXFDocument
        Dim r As IREDES.Core.Ring
        For Each r In stope.Rings
            Dim nl As List(Of UU_IO.DXF.Geometry.Polyline) = New List(Of UU_IO.DXF.Geometry.Polyline)
            For Each h As IREDES.Core.Hole In r.Holes
                ' Each hole becomes an open two-point polyline, pivot to toe. It shares its first
                ' argument, awqd(40072), with the outline polyline.
                Dim p As New UU_IO.DXF.Geometry.Polyline(k.agb.awqd(40072), {New UU_IO.DXF.Geometry.Point3D(h.Pivot.x, h.Pivot.y, h.Pivot.z, ""), New UU_IO.DXF.Geometry.Point3D(h.Toe.x, h.Toe.y, h.Toe.z, "")}.ToList, False)
                nl.Add(p)
            Next
            Dim tpl As New List(Of UU_IO.DXF.Geometry.Point3D)
            ' Every outline adds both its start and its end point, so n outlines give 2n points;
            ' for 3 outlines, 6 points, with shared corners listed twice.
            For i = 0 To r.TunnelOutLines.Count - 1 'Note: We are not drawing out the points, just the "Out-Lines".
                If i > 0 Then
                    Point3.distanceBetween(r.TunnelOutLines(i - 1).EndPoint, r.TunnelOutLines(i).StartPoint)
                End If
                tpl.Add(New UU_IO.DXF.Geometry.Point3D(r.TunnelOutLines(i).StartPoint.x, r.TunnelOutLines(i).StartPoint.y, r.TunnelOutLines(i).StartPoint.z, ""))
                tpl.Add(New UU_IO.DXF.Geometry.Point3D(r.TunnelOutLines(i).EndPoint.x, r.TunnelOutLines(i).EndPoint.y, r.TunnelOutLines(i).EndPoint.z, ""))
            Next
            ' The outline chain must close: the first start point and the last end point may
            ' differ by at most 1e-7. Otherwise the export stops here, after earlier rings' files
            ' were already written. A ring with no tunnel outlines leaves tpl empty and gets no
            ' outline polyline.
            If tpl.Count > 0 AndAlso Point3.distanceBetween(New Point3(tpl(0).X, tpl(0).Y, tpl(0).Z), New Point3(tpl(tpl.Count - 1).X, tpl(tpl.Count - 1).Y, tpl(tpl.Count - 1).Z)) > 0.0000001 Then Throw New Exception(k.agb.awqd(40076))
            ' The True argument marks the outline polyline as closed.
            If tpl.Count > 0 Then nl.Add(New UU_IO.DXF.Geometry.Polyline(k.agb.awqd(40072), tpl, True))
            tdoc.Write(dir + r.Name + k.agb.awqd(40080), nl)
        Next
        ' Shown only once every ring's file has been written.
        MessageBox.Show(k.agb.awqd(40084))
    End Sub


    ''' <summary>
    ''' Shows a fixed message box with an OK button and nothing else.
    ''' </summary>
    Private Sub qsj(ByVal sender As Object, ByVal e As EventArgs)
        XtraMessageBox.Show(k.agb.awqd(40088), k.agb.awqd(40092), MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Writes a text report for each hole of the selected ring: its Id, whether surveyed or planned
    ''' data is used, the point count, and then one line per point with x, y and z.
    ''' </summary>
    Private Sub ListSelectedRingHolePoints(ByVal sender As Object, ByVal e As EventArgs)
        If Not k.agb.awqb(3116) Then Exit Sub
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Exit Sub
        Dim rs As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        If rs.SelectedRing Is Nothing Then Exit Sub
        Dim re As RingEntity = rs.SelectedRing

        Me.panel_preview.Controls.Clear()
        Dim output As New BasicDebugOutputControl
        Me.panel_preview.Controls.Add(output)
        output.RichTextBox1.Clear()

        Dim sb As New System.Text.StringBuilder
        For Each h As UUBase.Common.Core.Hole In re.GetHoles
            sb.Append(String.Format(k.agb.awqd(40096), h.Id))
            Dim hl As HoleLine = Nothing
            ' A surveyed hole line takes priority; the planned line is used only when Surveyed is
            ' Nothing.
            If h.Surveyed IsNot Nothing Then
                sb.AppendFormat(k.agb.awqd(40100))
                hl = h.Surveyed
            Else
                sb.AppendFormat(k.agb.awqd(40104))
                hl = h.Planned
            End If
            sb.AppendFormat(String.Format(k.agb.awqd(40108), hl.Polyline.Points.Count))
            sb.AppendLine()
            For Each j As Point3 In hl.Polyline.Points
                sb.AppendFormat(String.Format(k.agb.awqd(40112), j.x, j.y, j.z))
                sb.AppendLine()
            Next
        Next
        ' The report is built completely in the StringBuilder and assigned to the text box in one
        ' step.
        output.RichTextBox1.Text = sb.ToString
    End Sub

    Private Sub ToggleHoleReferencePoint(ByVal sender As Object, ByVal e As EventArgs)
        ' The flag is reached through the HoleLayoutControl type rather than an instance. The
        ' message below reports the new value: awqd(40124) when True, awqd(40120) when False.
        HoleLayoutControl.DebugShowReferencePoint = Not HoleLayoutControl.DebugShowReferencePoint
        Me.panel_preview.Controls.Clear()
        Dim output As New BasicDebugOutputControl
        Me.panel_preview.Controls.Add(output)
        output.RichTextBox1.Clear()
        output.RichTextBox1.Text = k.agb.awqd(40116) + If(HoleLayoutControl.DebugShowReferencePoint, k.agb.awqd(40124), k.agb.awqd(40120))
    End Sub

    ''' <summary>
    ''' Like the other Show handlers, this calls qtz with the clicked sender, empties the preview
    ''' panel, and passes the new form to qty for display.
    ''' </summary>
    Private Sub ShowDistanceBetweenPolylinesForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        Dim frm As Form = New DistanceBetween2PolylinesForm(_global)
        Me.qty(frm)
    End Sub

    Private Sub ShowCostModelManager(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        Dim frm As Form = New CostModelManager(_global)
        Me.qty(frm)
    End Sub

    Private Sub ShowCopyActiveRingForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        ' The second constructor argument is False here.
        Dim frm As New CopyActiveRing2(_global, False)
        Me.qty(frm)
    End Sub

    Private Sub ShowUnitConversionTest(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        Dim frm As Form = New UnitConversionTest(_global)
        Me.qty(frm)
    End Sub

    Private Sub ShowDelimitedInputTest(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        Dim frm As Form = New SimpleDelimitedInputTestForm(_global)
        Me.qty(frm)
    End Sub

    ''' <summary>
    ''' Reports four angles of the selected hole: its direction against two planes built from the
    ''' origin with Down/East and with Down/North, its direction against the ring's own plane, and
    ''' its tilt angle. Each value is converted from radians to degrees and shown with two decimals;
    ''' 0.5236 rad, for example, shows as 30.00.
    ''' </summary>
    Private Sub ReportSelectedHoleAngles(ByVal sender As Object, ByVal e As EventArgs)
        Dim output As BasicDebugOutputControl
        Dim tiltAngle As Double
        Dim eastPlane As Plane3
        Dim northPlane As Plane3
        Dim eastAngle As Double
        Dim northAngle As Double
        Dim ringAngle As Double
        Dim holeId As String

        ' This check exits before qtz and before the panel is cleared, so the previous preview
        ' stays visible.
        If k.agb.awqb(3120) Then Exit Sub
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        output = New BasicDebugOutputControl
        ' The output control is added before the null checks, so any missing link in the chain
        ' below leaves an empty output control in the panel.
        Me.panel_preview.Controls.Add(output)
        If _global Is Nothing Then Exit Sub
        If _global.ActiveProject Is Nothing Then Exit Sub
        If _global.ActiveProject.ActiveScenario Is Nothing Then Exit Sub
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Exit Sub
        If _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing Is Nothing Then Exit Sub
        If _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole Is Nothing Then Exit Sub
        tiltAngle = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.CalculateTiltAngle
        eastPlane = New Plane3(Point3.Origin, Vector3.Down, Vector3.East)
        northPlane = New Plane3(Point3.Origin, Vector3.Down, Vector3.North)
        eastAngle = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, eastPlane)
        northAngle = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, northPlane)
        ringAngle = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.getPlane)

        holeId = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Id
        ' Format arguments are a newline, the hole Id, the degree value and the same awqd(40132)
        ' suffix used on all four lines; each line is appended to the existing text.
        output.RichTextBox1.Text &= String.Format(k.agb.awqd(40128), Environment.NewLine, holeId, UUBase.Common.Math.Angles.Radians2Degrees(eastAngle).FormatDecimal(2, True), k.agb.awqd(40132))
        output.RichTextBox1.Text &= String.Format(k.agb.awqd(40136), Environment.NewLine, holeId, UUBase.Common.Math.Angles.Radians2Degrees(northAngle).FormatDecimal(2, True), k.agb.awqd(40132))
        output.RichTextBox1.Text &= String.Format(k.agb.awqd(40140), Environment.NewLine, holeId, UUBase.Common.Math.Angles.Radians2Degrees(ringAngle).FormatDecimal(2, True), k.agb.awqd(40132))
        output.RichTextBox1.Text &= String.Format(k.agb.awqd(40144), Environment.NewLine, holeId, UUBase.Common.Math.Angles.Radians2Degrees(tiltAngle).FormatDecimal(2, True), k.agb.awqd(40132))
    End Sub

    ''' <summary>
    ''' Leaves the preview panel empty after the usual qtz call.
    ''' </summary>
    Private Sub ClearPreview(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
    End Sub

    Private Sub ShowPlanViewGridSettings(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        ' Nothing guards this chain, so the project must have an active scenario with an active
        ' ring set before this runs.
        Dim frm As New OriginGridSettingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.PlanViewDisplaySettings.GridDisplaySettings)
        Me.qty(frm)
    End Sub

    Private Sub ShowAutomaticBehaviorSettings(ByVal sender As Object, ByVal e As EventArgs)
        Me.qtz(sender)
        Me.panel_preview.Controls.Clear()
        Dim frm As New AutomaticBehaviorSettingsForm(_global, _global.ActiveProject.DisplaySettings.AutomaticBehaviorSettings)
        Me.qty(frm)
    End Sub

    ''' <summary>
    ''' Reverses the plane of the interaction object's active ring entity, not the ring set's
    ''' selected ring used by the other handlers. Each missing link in the chain writes its own
    ''' message to the output control and stops.
    ''' </summary>
    Private Sub ReverseActiveRingPlane(ByVal sender As Object, ByVal e As EventArgs)
        If Not k.agb.awqb(3124) Then Exit Sub
        Me.panel_preview.Controls.Clear()
        Dim output As New BasicDebugOutputControl
        Me.panel_preview.Controls.Add(output)
        With output
            ' Only this handler docks its output control to fill the panel.
            .Dock = DockStyle.Fill
        End With
        If _global Is Nothing Then
            output.RichTextBox1.Text = k.agb.awqd(39864)
            Exit Sub
        Else
            If _global.InteractionObject Is Nothing Then
                output.RichTextBox1.Text = k.agb.awqd(40148)
                Exit Sub
            Else
                If _global.InteractionObject.ActiveRingEntity Is Nothing Then
                    output.RichTextBox1.Text = k.agb.awqd(40152)
                    Exit Sub
                Else
                    With _global.InteractionObject.ActiveRingEntity
                        ' The current plane is read, reversed and written back through
                        ' UpdateRingPlane, so running the handler twice restores the original
                        ' orientation.
                        .UpdateRingPlane(.getPlane.reversed)
                    End With
                    output.RichTextBox1.Text = k.agb.awqd(40156)
                End If
            End If
        End If
    End Sub


#End Region

End Class
