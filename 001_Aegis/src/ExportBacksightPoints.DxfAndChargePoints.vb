' Writes blast-ring geometry out to files. ExportBacksightPointsToDXF walks the rings it was
' given, either directly or through their ring sets. It turns each hole that has a backsight point
' into a toe–collar–backsight triple of named points and hands all triples to a DXFDocument,
' adding a metres-to-feet converter when the export is not metric. ExportChargePointsBaseClass
' gathers one ChargePointData per charge-polyline vertex at construction, from a scenario, ring
' set, ring or any other exportable, keeping ring, hole and charge order. GetExporter picks the
' concrete writer from the file extension, and each record writes itself as one delimited line.
Imports System.IO
Imports System.Text
Imports Aegis.Extensions
Imports calmeZo.UI.Controls
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UUBase.Common
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Public Class ExportBacksightPointsToDXF
    Inherits ExportBacksightPointsBaseClass
    Public Sub New(item As List(Of RingEntity), filename As String, Optional stream As Stream = Nothing)
        MyBase.New(item, filename, stream)
    End Sub

    Public Sub New(item As List(Of RingSet), filename As String, Optional stream As Stream = Nothing)
        MyBase.New(item, filename, stream)
    End Sub
    ''' <summary>
    ''' Rings take precedence: when _Rings is set, _RingSets is ignored even if it is also set. The
    ''' file or _stream is written only when at least one triple was gathered, and then the counter
    ''' is returned; otherwise nothing is written and 0 comes back.
    ''' </summary>
    Public Overrides Function Export(is_metric As Boolean) As Integer
        If _Rings Is Nothing AndAlso _RingSets Is Nothing Then
            Return 0
        End If

        Dim number As Integer
        Dim sets As New List(Of List(Of Point3D))
        If _Rings IsNot Nothing Then
            If _Rings.Count = 0 Then
                Return 0
            End If

            number = AddPointsFromRingEntities(sets, _Rings)
        ElseIf _RingSets IsNot Nothing Then
            If _RingSets.Count = 0 Then
                Return 0
            End If
            For Each rs In _RingSets
                ' Ring sets with null or empty RingEntities are skipped rather than ending the
                ' export.
                If rs.RingEntities IsNot Nothing AndAlso rs.RingEntities.Count <> 0 Then
                    number += AddPointsFromRingEntities(sets, rs.RingEntities.ToList)
                End If
            Next
        End If

        If sets IsNot Nothing AndAlso sets.Count <> 0 Then
            Dim dxfDoc = New DXFDocument(If(is_metric, Nothing, New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, Length.Unit.Feet)))
            dxfDoc.Write(_filename, sets, _stream)
            Return number
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Visits each ring's own holes first and then its slot's holes, so a ring's triples keep that
    ''' order. The null-conditional checks pass over null rings, rings without a Ring, and null hole
    ''' collections.
    ''' </summary>
    Private Function AddPointsFromRingEntities(sets As List(Of List(Of Point3D)), entities As List(Of RingEntity)) As Integer
        Dim Count = 0
        If entities IsNot Nothing AndAlso sets IsNot Nothing Then
            For Each e In entities
                If e?.Ring?.Holes IsNot Nothing Then
                    For Each hole In e.Ring.Holes
                        Dim added = AddPoints(sets, hole, e)
                        If Not added Then
                            Count += 1
                        End If
                    Next
                End If

                If e?.Ring?.Slot?.Holes IsNot Nothing Then
                    For Each hole In e.Ring.Slot.Holes
                        Dim added = AddPoints(sets, hole, e)
                        If Not added Then
                            Count += 1
                        End If
                    Next
                End If
            Next
            Return Count
        Else
            Return Count
        End If
    End Function

    ''' <summary>
    ''' Adds nothing when the hole yields no backsight point for this ring. Otherwise it appends one
    ''' three-point list in the fixed order toe, collar, backsight, each point labelled with the
    ''' ring set, ring and hole ids plus its role.
    ''' </summary>
    Private Function AddPoints(ByVal sets As List(Of List(Of Point3D)), hole As Hole, e As RingEntity) As Boolean
        Dim name As String
        ' e.RingSet is dereferenced without a check, so e must belong to a ring set.
        name = String.Format("RingSet Id: [{0}]; Ring Id: [{1}]; Hole: Id[{2}];", e.RingSet.ID, e.Id, hole.Id)
        Dim BackSight As Point3
        BackSight = hole.GetBacksightPoint(e)
        If BackSight Is Nothing Then
            Return False
        End If
        Dim toe As New Point3D(hole.Toe.x, hole.Toe.y, hole.Toe.z, String.Format("{0} Toe", name))
        Dim collar As New Point3D(hole.Collar.x, hole.Collar.y, hole.Collar.z, String.Format("{0} Collar", name))
        Dim backsightPoint = New Point3D(BackSight.x, BackSight.y, BackSight.z, String.Format("{0} BackSight", name))
        sets.Add(New Point3D() {toe, collar, backsightPoint}.ToList)
        Return True
    End Function
End Class
Partial Public MustInherit Class ExportChargePointsBaseClass
    ''' <summary>
    ''' Filled by the constructor, in visiting order, before any Export call can run.
    ''' </summary>
    Protected _chargePoints As List(Of ChargePointData)
    Protected _fileName As String
    Protected _stream As Stream
    Public MustOverride Sub Export(isMetric As Boolean)

    ''' <summary>
    ''' Keeps _chargePoints non-null even when the item yields nothing.
    ''' </summary>
    Protected Sub New()
        _chargePoints = New List(Of ChargePointData)
    End Sub

    ''' <summary>
    ''' The charge points of the item (a scenario, ring set or ring), gathered for a file name or a
    ''' caller's stream: ring by ring, each hole's charges farthest from the collar first.
    ''' </summary>
    Protected Sub New(item As IExportable, fileName As String, Optional stream As Stream = Nothing)
        Me.New()
        _fileName = fileName
        _stream = stream
        ' Each branch ends in GetChargePointsFromRingEntity, so the project check there applies on
        ' every path. A null item leaves the list empty.
        If TypeOf item Is Scenario Then
            GetChargePointsFromScenario(DirectCast(item, Scenario))
        ElseIf TypeOf item Is RingSet Then
            GetChargePointsFromRingSet(DirectCast(item, RingSet))
        ElseIf TypeOf item Is RingEntity Then
            GetChargePointsFromRingEntity(DirectCast(item, RingEntity))
        ElseIf item IsNot Nothing Then
            ' Any other exportable (a blast, a selection) gives its rings.
            Dim rings = item.GetRings()
            If rings IsNot Nothing Then rings.ForEach(Sub(re) GetChargePointsFromRingEntity(re))
        End If
    End Sub

    ''' <summary>
    ''' Gives nothing unless the scenario has a project and ring sets; ring sets are visited in
    ''' their collection order.
    ''' </summary>
    Private Sub GetChargePointsFromScenario(s As Scenario)
        If s Is Nothing Then
            Return
        Else
            Dim holder As Project = Nothing
            If s.Project IsNot Nothing Then
                holder = s.Project
            End If
            If holder Is Nothing OrElse s.RingSets Is Nothing Then
                Return
            Else
                s.RingSets.ToList.ForEach(Sub(rs) GetChargePointsFromRingSet(rs))
            End If
        End If
    End Sub

    Private Sub GetChargePointsFromRingSet(rs As RingSet)
        If rs Is Nothing Then
            Return
        End If
        Dim holder As Aegis.Project = Nothing
        If rs.Scenario IsNot Nothing AndAlso rs.Scenario.Project IsNot Nothing Then
            holder = rs.Scenario.Project
        End If
        If holder Is Nothing OrElse rs.RingEntities Is Nothing Then
            Return
        Else
            rs.RingEntities.ToList.ForEach(Sub(re) GetChargePointsFromRingEntity(re))
        End If
    End Sub
    Private Sub GetChargePointsFromRingEntity(re As RingEntity)
        ' The ring set, scenario and project must all exist, and the ring must have a hole list.
        ' Slot holes are reached only once that check passes, and after all the ring's own holes.
        If re?.RingSet?.Scenario?.Project Is Nothing OrElse re.Ring?.Holes Is Nothing Then
            Return
        End If
        re.Ring.Holes.ToList.ForEach(Sub(h) GetChargePointsFromHole(h, re))
        If re.Ring.Slot?.Holes IsNot Nothing Then
            re.Ring.Slot.Holes.ToList.ForEach(Sub(h) GetChargePointsFromHole(h, re))
        End If
    End Sub
    Private Sub GetChargePointsFromHole(h As Hole, re As RingEntity)
        If h?.Charges IsNot Nothing Then
            ' Sorts charges by the mean distance of their collar and toe from the hole collar,
            ' largest first. A charge from 2 m to 6 m scores 4 and goes before one from 1 m to 3 m
            ' scoring 2. Ties keep collection order, since LINQ Order By is stable.
            Dim avgCharge = From c In h.Charges.ToList Order By (Point3.distanceBetween(c.collar, h.Collar) + Point3.distanceBetween(c.toe, h.Collar)) / 2 Descending Select c
            avgCharge.ToList.ForEach(Sub(c) GetChargePointsFromCharge(c, re))
        End If
    End Sub

    Private Sub GetChargePointsFromCharge(c As Charge, re As RingEntity)
        Dim h As Hole
        If c IsNot Nothing Then
            h = c.Hole
        End If

        ' A null charge, or one with no Hole, adds no points; in the first case h simply keeps its
        ' default Nothing.
        If h IsNot Nothing Then
            If c.chargePolyline IsNot Nothing AndAlso c.chargePolyline.Points IsNot Nothing Then
                ' Vertices are emitted nearest the hole collar first, whatever their order in the
                ' polyline.
                Dim sortedChargepoints = (From pt In c.chargePolyline.Points.ToList Order By Point3.distanceBetween(pt, c.Hole.Collar) Select pt).ToList
                ' Missing ids become empty strings. VertexId is the vertex's position in the
                ' polyline's own point list, or its first match if a point repeats, so it keeps
                ' the order the sort above discards. The diameter is twice the radius.
                sortedChargepoints.ForEach(Sub(p) _chargePoints.Add(New ChargePointData(If(re?.RingSet?.Scenario?.Project?.Header Is Nothing, String.Empty, re.RingSet.Scenario.Project.Header.Id),
                                         If(re?.RingSet?.Scenario Is Nothing, String.Empty, re.RingSet.Scenario.ID),
                                         If(re?.RingSet Is Nothing, String.Empty, re.RingSet.ID),
                                         If(re Is Nothing, String.Empty, re.Id),
                                         If(h Is Nothing, String.Empty, h.Id),
                                         If(c Is Nothing, -1, c.GetIndexFromHoleToeToHoleCollar),
                                         If(c.chargePolyline.Points.Contains(p), c.chargePolyline.Points.IndexOf(p), -1),
                                         p.x, p.y, p.z, c.Radius * 2)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for a null item, an empty name, or any extension other than the
    ''' delimited-file one. The extension test ignores case under the current culture, so only that
    ''' extension yields an exporter, and it is the CSV one.
    ''' </summary>
    Public Shared Function GetExporter(item As IExportable, fileName As String, Optional stream As Stream = Nothing) As ExportChargePointsBaseClass
        If item Is Nothing Then
            Return Nothing
        End If
        If String.IsNullOrEmpty(fileName) Then
            Return Nothing
        End If
        If fileName.EndsWith(ProjectConstants.DelimitedFileExtension, StringComparison.CurrentCultureIgnoreCase) Then
            Return New ExportChargePointsToCSV(item, fileName, stream)
        Else
            Return Nothing
        End If
    End Function
    Protected Partial Class ChargePointData
        Public ReadOnly Project As String
        Public ReadOnly Scenario As String
        Public ReadOnly RingSet As String
        Public ReadOnly Ring As String
        Public ReadOnly Hole As String
        ''' <summary>
        ''' Taken from Charge.GetIndexFromHoleToeToHoleCollar, or -1 when there is no charge.
        ''' </summary>
        Public ReadOnly ChargeIndex As Integer
        Public ReadOnly VertexId As Integer
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public ReadOnly Z As Double
        ''' <summary>
        ''' Held in metres as twice the charge radius; it is converted only when written.
        ''' </summary>
        Public ReadOnly ChargeDiameter As Double

        ''' <summary>One vertex of a charge: the ids naming it, its place, and the charge's diameter (metres).</summary>
        Public Sub New(project As String, scenario As String, ringSet As String, ring As String, hole As String,
                       chargeIndex As Integer, vertexId As Integer, x As Double, y As Double, z As Double, chargeDiameter As Double)
            Me.Project = project
            Me.Scenario = scenario
            Me.RingSet = ringSet
            Me.Ring = ring
            Me.Hole = hole
            Me.ChargeIndex = chargeIndex
            Me.VertexId = vertexId
            Me.X = x
            Me.Y = y
            Me.Z = z
            Me.ChargeDiameter = chargeDiameter
        End Sub

        ''' <summary>
        ''' Writes eleven fields in a fixed order: the five ids, charge index, vertex id, X, Y, Z
        ''' and diameter. Metric output keeps coordinates in metres and gives the diameter in
        ''' millimetres. Otherwise coordinates pass through the metres-to-feet converter and the
        ''' diameter goes to inches, so 0.089 m is written as 89 mm or about 3.50 in.
        ''' </summary>
        Public Sub WriteChargeDataToCsvStream(writer As StreamWriter, metric As Boolean, Optional delimiter As String = ";")
            Dim lengthConv = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet)
            Dim _X = If(metric, X, lengthConv.ConvertFromBase(X))
            Dim _Y = If(metric, Y, lengthConv.ConvertFromBase(Y))
            Dim _Z = If(metric, Z, lengthConv.ConvertFromBase(Z))
            Dim diam = If(metric, Length.Convert(ChargeDiameter, Length.Unit.Meters, Length.Unit.Millimeters), Length.Convert(ChargeDiameter, Length.Unit.Meters, Length.Unit.Inches))
            ' Numbers use their default string form under the current culture, and ids are written
            ' as they stand, so a delimiter inside either would split a field.
            writer.WriteLine(String.Join(delimiter, Project, Scenario, RingSet, Ring, Hole, ChargeIndex, VertexId, _X, _Y, _Z, diam))
        End Sub
    End Class
End Class
