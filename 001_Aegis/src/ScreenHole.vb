Imports Newtonsoft.Json
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Only this class can assign CenterPoint and WorldPoint; Radius stays writable.
''' </summary>
Public Class ScreenHole
    Public ReadOnly Property CenterPoint As PointF

    Public ReadOnly Property WorldPoint As Point3

    Public Property Radius As Single

    ''' <summary>A hole drawn at a screen point, standing for a world point, with a screen radius.</summary>
    Public Sub New(centerPoint As PointF, worldPoint As Point3, radius As Single)
        Me.CenterPoint = centerPoint
        Me.WorldPoint = worldPoint
        Me.Radius = radius
    End Sub
End Class
