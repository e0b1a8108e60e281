' Rounds points to the nearest multiple of a fixed spacing, one coordinate at a time.
Imports System
Imports System.Drawing
Imports UUBase.Common.Math.Geometry

Public Class GridSnap

#Region "Variables"

    Private _delta As Double

    ''' <summary>Snaps to a grid of the spacing given.</summary>
    Public Sub New(delta As Double)
        _delta = delta
    End Sub

#End Region

#Region "Precision"

    Public ReadOnly Property Delta As Double
        Get
            Return _delta
        End Get
    End Property

#End Region

#Region "Functions (Create New)"

#End Region

#Region "Snap Routines"

    ''' <summary>
    ''' Divides each coordinate by the spacing, rounds with Math.Round's default half-to-even rule,
    ''' and scales back. With a spacing of 0.5, x = 0.75 gives 1.5, which rounds to 2 and returns
    ''' 1.0, while x = 0.25 gives 0.5, which rounds to 0.
    ''' </summary>
    Public Function Snap(point As PointF) As PointF

        Return New PointF(Math.Round(point.X / _delta) * _delta, _
                          Math.Round(point.Y / _delta) * _delta)

    End Function

    Public Function Snap(point As Point2) As Point2

        Return New Point2(Math.Round(point.x / _delta) * _delta, Math.Round(point.y / _delta) * _delta)

    End Function

    Public Function Snap(point As Point3) As Point3

        Return New Point3(Math.Round(point.x / _delta) * _delta, _
                          Math.Round(point.y / _delta) * _delta, _
                          Math.Round(point.z / _delta) * _delta)

    End Function

#End Region

End Class
