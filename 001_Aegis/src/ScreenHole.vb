Imports Newtonsoft.Json
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Only this class can assign CenterPoint and WorldPoint; Radius stays writable.
''' </summary>
Public Class ScreenHole
    Public ReadOnly Property CenterPoint As PointF

    Public ReadOnly Property WorldPoint As Point3

    Public Property Radius As Single
End Class
