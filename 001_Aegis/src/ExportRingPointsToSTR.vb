' Writes a Surpac string file describing blast rings stope by stope. For each ring marker it
' writes the holes, the pivot points and the collar centroid, then one string joining each stope's
' marker centers, and finally a string of laser-line end points per stope. All data comes from the
' grouped dictionaries that the base constructor fills. Export builds the document in memory
' through CreateRingPointsDocument and only then writes it. Record layouts come from
' AvailableSurpacStringRecordOptions, loaded once per export.
Imports System.IO
Imports UU_IO.Surpac
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UU_IO.Surpac.SurpacStringDocument
Imports calmeZo.Utilities.Strings
Imports Aegis.Extensions

Public Class ExportRingPointsToSTR
    Inherits ExportRingPointsBaseClass
    Private Const ringPointsLayerName As String = "RING POINTS"

    Public Sub New(ByVal item As IExportable, ByVal file_name As String, ByVal laser_offset As Double)
        MyBase.New(item, laser_offset, file_name)
    End Sub

    Public Overrides Sub Export(ByVal is_metric As Boolean)
        Dim _Document As SurpacStringDocument = CreateRingPointsDocument(is_metric)

        ' With no file name nothing is written; otherwise FileMode.Create truncates any existing
        ' file at that path.
        If _Document Is Nothing OrElse String.IsNullOrEmpty(_file_name) Then
            Exit Sub
        End If

        Using _Writer As New StreamWriter(File.Open(_file_name, FileMode.Create, FileAccess.Write))
            _Writer.Write(_Document.ConstructDocument())
            _Writer.Flush()
        End Using

    End Sub

    Private Function AddSurpacStringDoctument(docName As String, is_metric As Boolean) _
    As SurpacStringDocument

        Dim new_St As New SurpacStringDocument(docName)
        If new_St IsNot Nothing Then
            new_St.ScaleFactor = If(is_metric, 1D, Length.Convert(1D, Length.Unit.Meters, Length.Unit.Feet))
            Return new_St
        End If
        Return Nothing

    End Function

    Private Function CreateRingPointsDocument(ByVal is_metric As Boolean) _
       As SurpacStringDocument

        Dim _Document As SurpacStringDocument = AddSurpacStringDoctument(ringPointsLayerName, is_metric)
        Dim options As AvailableSurpacStringRecordOptions = AvailableSurpacStringRecordOptions.Load()

        If _Stopes_RingMarkers IsNot Nothing AndAlso _Stopes_RingMarkers.Count > 0 Then
            For Each stopeMarkers In _Stopes_RingMarkers
                ' Collects one center point per ring of this stope, so each stope yields one
                ' marker string in the order its rings were added.
                Dim markerPoints As New List(Of CustomLinePoint)
                For Each marker In stopeMarkers.Value
                    ' The void meshes are looked up through the ring's project and are used only
                    ' by the collar centroid calculation further down.
                    Dim voidMeshes As IEnumerable(Of AegisMesh) = marker.Ring.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                    markerPoints.Add(New CustomLinePoint(marker.MarkerCenter, marker.StopeName, marker.RingName))

                    Dim holeOptions As SurpacStringRecordOption = options.Holes
                    ' holeNumber is the hole's 1-based position in the ring and is passed to
                    ' ExtractEndingNumber together with the hole Id.
                    Dim holeNumber As Integer = 1
                    For Each ringHole As Hole In marker.Ring.GetHoles()
                        ' The shared Holes option object is changed in place, so its StringNumber
                        ' must be set before each AddLine for that hole.
                        holeOptions.StringNumber = ringHole.Id.ExtractEndingNumber(holeNumber)
                        ' The radius is in meters, so a 0.051 m radius gives 102 mm, and imperial
                        ' output converts that again to about 4.02 in.
                        Dim diameter As Double = Length.Convert(2D * ringHole.Radius, Length.Unit.Meters, Length.Unit.Millimeters)
                        If Not is_metric Then
                            diameter = Length.Convert(diameter, Length.Unit.Millimeters, Length.Unit.Inches)
                        End If
                        Dim delayTimes As String = ringHole.GetDelayTimesString(True, ";"c)
                        _Document.AddLine(ringHole.Polyline.Points, holeOptions, marker.Ring.RingSet.ID, marker.Ring.Id, ringHole.Id, diameter.ToString(), delayTimes, Nothing, Nothing)
                        holeNumber += 1
                    Next

                    Dim pivotOptions As SurpacStringRecordOption = options.HolePivots
                    If marker.Ring.Ring IsNot Nothing AndAlso marker.Ring.Ring.PivotPoints IsNot Nothing AndAlso marker.Ring.Ring.PivotPoints.Count > 0 Then
                        _Document.AddLine(marker.Ring.Ring.PivotPoints, pivotOptions, marker.Ring.RingSet.ID, marker.Ring.Id, String.Empty, String.Empty, marker.MarkerCenter, marker.RingPlane)
                    End If

                    ' The centroid is written as a single point only when one was found; Nothing
                    ' skips it.
                    Dim collarCentroid As Point3 = RingCollarGeometry.GetCollarCentroid(voidMeshes, marker.Ring.Ring)
                    Dim collarOptions As SurpacStringRecordOption = options.CollarCentroid
                    If collarCentroid IsNot Nothing Then
                        _Document.AddPoint(collarCentroid, collarOptions, marker.Ring.RingSet.ID, marker.Ring.Id, String.Empty, String.Empty)
                    End If
                Next
                ' Added once per stope, after every ring of that stope has written its holes,
                ' pivots and centroid.
                _Document.AddCustomLine(markerPoints, options.RingMarkers)
            Next
        End If

        If _Stopes_LaserLines IsNot Nothing AndAlso _Stopes_LaserLines.Count > 0 Then
            Dim laserLineOptions As SurpacStringRecordOption = options.LaserLines
            For Each stopeLaserLines In _Stopes_LaserLines
                Dim laserPoints As New List(Of CustomLinePoint)
                For Each laserLine In stopeLaserLines.Value
                    If laserLine.MarkerLine IsNot Nothing Then
                        ' Each laser line contributes its first and then its last point, so a
                        ' stope with three laser lines yields six points.
                        laserPoints.Add(New CustomLinePoint(laserLine.MarkerLine.FirstPoint, laserLine.StopeName, laserLine.RingName))
                        laserPoints.Add(New CustomLinePoint(laserLine.MarkerLine.LastPoint, laserLine.StopeName, laserLine.RingName))
                    End If
                Next
                _Document.AddCustomLine(laserPoints, laserLineOptions)
            Next
        End If

        Return _Document

    End Function

End Class
