Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>A point marked on a chart, with its name and the series it belongs to.</summary>
    <Serializable>
    Public Class PointMarker

        Public Sub New(point As Point2, name As String, seriesName As String)
            Me.Point = point
            Me.Name = name
            Me.SeriesName = seriesName
        End Sub

        Public Property Point As Point2
        Public Property Name As String
        Public Property SeriesName As String

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    Public Class MarkerAddedEventArgs
        Inherits EventArgs

        Public Sub New(marker As PointMarker)
            Me.Marker = marker
        End Sub

        Public ReadOnly Property Marker As PointMarker

    End Class

    ''' <summary>The angles a project's holes are drilled between when the drill direction is set by hand (radians).</summary>
    <Serializable>
    Public Class CustomDrillDirectionAngleValues
        Public Property StartAngle As Double
        Public Property EndAngle As Double
        Public Property UseEndAngle As Boolean
    End Class

End Namespace
