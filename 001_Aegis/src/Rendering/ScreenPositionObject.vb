' Serves as the base for objects whose screen position comes from a viewport and a coordinate
' plane, recomputing it only when those inputs change. Update asks the subclass whether a
' recalculation is needed, stores the new inputs, and then calls UpdateScreenPosition. Subclasses
' can therefore read _viewport and _plane there.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Namespace Rendering
Public MustInherit Class ScreenPositionObject
    Implements INotifyPropertyChanged

#Region " Members "

    Protected _plane As CoordinatePlane3
    Protected _viewport As Viewport

#End Region

#Region " Events: INotifyPropertyChanged "
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region

#Region " Methods "
    Protected MustOverride Function NeedRecalculating(viewport As Viewport, plane As CoordinatePlane3) As Boolean
    Protected MustOverride Sub UpdateScreenPosition()

    Public Sub Update(viewport As Viewport, plane As CoordinatePlane3)
        If NeedRecalculating(viewport, plane) Then
            UpdateCachedValues(viewport, plane)
            UpdateScreenPosition()
        End If
    End Sub

    Protected Overridable Sub UpdateCachedValues(viewport As Viewport, plane As CoordinatePlane3)
        ' The stored plane is rebuilt from the incoming origin and vectors, so later checks
        ' compare against its own object rather than the caller's.
        _viewport = viewport.Clone
        _plane = New CoordinatePlane3(plane.origin, plane.uVector, plane.vVector)
    End Sub

    Protected Function isPlaneChanged(new_plane As CoordinatePlane3) As Boolean
        ' The 0.00001 tolerance keeps tiny floating-point differences from forcing a
        ' recalculation.
        Return Not CoordinatePlane3.EffectivelyEquals(new_plane, _plane, 0.00001)
    End Function

    Protected Function isViewportChanged(new_viewport As Viewport) As Boolean
        Return Not Viewport.Equals(new_viewport, _viewport)
    End Function
#End Region

End Class
End Namespace
