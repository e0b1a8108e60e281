' Maps each hole of a ring set to a screen placement, then offers the world points of those
' placements. GetScreenPosition must run first, because it creates and fills the shared dictionary
' field that GetCalculatedHolePositions reads. Until then the field is Nothing.
Imports UU
Imports UU.CAD.Math.Geometry
Imports UU.RenderingEngine2D.Graphics.Engine
Imports UU.Components.MaterialsAccounting

Public Class RingsetHolesScreenElementWithTruePositionedSlotHoles


    Dim mdlScreenPositions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole)

    Protected Sub PositionHolesAroundReferenceLine(ByVal re As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal viewport As UUBase.Rendering.Viewport, ByRef holeScreenPositions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole), ByVal hole_scale As Single, ByVal slot_hole_scale As Single)
        ' Slot rings are placed around the slot with both scales. All other rings use only
        ' hole_scale and no offset from the marker line.
        If RingEntityAccessors.IsSlotRing(re) Then
            HolePositioningExtensions.GetHolesPositionedAroundSlot(re, plane, viewport, holeScreenPositions, hole_scale, slot_hole_scale)
        Else
            HolePositioningExtensions.GetHolesPositionedAroundReferenceLine_NoOffsetFromRingMarkerLine(re, plane, viewport, holeScreenPositions, hole_scale)
        End If
    End Sub


    Public Function GetScreenPosition(ByVal ringset As RingSet, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport, ByVal hole_scale As Single, ByVal slot_hole_scale As Single) As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole)
        ' Each call starts a fresh map, so earlier results are dropped and later reads reflect
        ' only this ring set.
        mdlScreenPositions = New Dictionary(Of UUBase.Common.Core.Hole, ScreenHole)
        For Each re As RingEntity In ringset.RingEntities
            ' Entities without a Ring are skipped.
            If re.Ring IsNot Nothing Then
                PositionHolesAroundReferenceLine(re, plane, viewport, mdlScreenPositions, hole_scale, slot_hole_scale)
            End If
        Next
        Return mdlScreenPositions
    End Function

    Public Function GetCalculatedHolePositions() As List(Of UUBase.Common.Math.Geometry.Point3)
        ' An empty map yields Nothing, not an empty list, so callers must check for it.
        If mdlScreenPositions.Count = 0 Then
            Return Nothing
        End If
        Dim ht As New List(Of UUBase.Common.Math.Geometry.Point3)
        For Each scrH As ScreenHole In mdlScreenPositions.Values
            ht.Add(scrH.WorldPoint)
        Next
        Return ht
    End Function

End Class
