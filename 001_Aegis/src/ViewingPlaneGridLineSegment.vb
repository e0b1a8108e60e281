' Holds one viewing-plane grid line segment with a major-gridline flag and a numeric value, all
' set by the constructor and still writable afterwards.
Imports UUBase.Common.Math.Geometry

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1812:AvoidUninstantiatedInternalClasses")> _
Public Class ViewingPlaneGridLineSegment

#Region " Public Properties "

    Public Sub New(line_segment As LineSegment, is_major_gridline As Boolean, value As Double)
        Me.LineSegment = line_segment
        Me.IsMajorGridline = is_major_gridline
        Me.Value = value
    End Sub

    Public Property LineSegment() As LineSegment

    Public Property IsMajorGridline() As Boolean

    Public Property Value() As Double

#End Region

End Class
