Imports UUBase.Common.Math.Geometry

''' <summary>
''' One segment of a viewing-plane grid, with its value and a flag marking major lines.
''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1812:AvoidUninstantiatedInternalClasses")> _
Public Class ViewingPlaneGridLineSegment

#Region " Public Properties "

    Public Property LineSegment() As LineSegment

    Public Property IsMajorGridline() As Boolean

    Public Property Value() As Double

#End Region

End Class
