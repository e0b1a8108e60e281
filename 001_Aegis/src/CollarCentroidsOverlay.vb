' Marks two points for a ring on a plan view: the collar centroid computed from the ring, and a
' projected collar centroid computed from the project's void meshes. Each point is wrapped in a
' PointOverlay with its own display settings, which maps the 3D point onto the plane and draws a
' cross. Nothing is drawn unless the graphics, plane and matrix are present and the entity's chain
' from ring through ring set and scenario to project is complete. Each marker also needs its
' settings assigned and visible.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports UUBase.Common.Core.RingExtensions
Imports Aegis.Extensions

''' <summary>
''' Class to draw centroids for ring entity in Ring Editor plan 
''' </summary>
Public Class CollarCentroidsOverlay

    Public Property CentroidDisplaySettings As PointOverlayDisplaySettings
    Public Property ProjectedCentroidDisplaySettings As PointOverlayDisplaySettings
    Public Property RingEntity As RingEntity

    Public Sub New()
    End Sub

    Public Sub Draw(ByVal g As Graphics, ByVal plane As CoordinatePlane3, ByVal currentMatrix As Matrix)


        If Not g Is Nothing AndAlso Not plane Is Nothing Then

            ' Every link is checked up front because the projected centroid reaches the project
            ' through the ring set and scenario.
            If (RingEntity Is Nothing OrElse RingEntity.Ring Is Nothing OrElse RingEntity.RingSet Is Nothing OrElse RingEntity.RingSet.Scenario Is Nothing OrElse RingEntity.RingSet.Scenario.Project Is Nothing) Then
                Exit Sub
            End If

            If (Not currentMatrix Is Nothing) Then
                If (Not Me.CentroidDisplaySettings Is Nothing) Then


                    If (Me.CentroidDisplaySettings.Visible) Then
                        ' A fresh PointOverlay is built on each draw, so no marker state is
                        ' carried between calls.
                        Dim coll_cent = New PointOverlay()
                        coll_cent.Point = RingEntity.Ring.CalculateCollarCentroid
                        coll_cent.DisplaySettings = CentroidDisplaySettings
                        coll_cent.Draw(g, plane, currentMatrix)

                    End If


                End If


                If (Not Me.ProjectedCentroidDisplaySettings Is Nothing) Then

                    If (Me.ProjectedCentroidDisplaySettings.Visible) Then
                        ' Only void meshes feed the projected centroid; if none exist, that marker
                        ' is skipped while the collar centroid still draws.
                        Dim meshes = RingEntity.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)

                        If Not meshes Is Nothing AndAlso meshes.Count > 0 Then
                            Dim proj_coll_cent = New PointOverlay()
                            proj_coll_cent.Point = meshes.CalculateProjectedCollarCentroid(RingEntity.Ring)
                            proj_coll_cent.DisplaySettings = ProjectedCentroidDisplaySettings
                            proj_coll_cent.Draw(g, plane, currentMatrix)
                        End If

                    End If

                End If
            End If

        End If


    End Sub


End Class
