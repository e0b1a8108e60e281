Imports System.Drawing
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Points on a report item that has coordinates that would be good candidates to
''' attempt to snap other items to.
''' </summary>
Public Interface ILinearReportItem
    Inherits IReportItem

    ReadOnly Property Points() As IList(Of PointF)
    ReadOnly Property DesiredNumberOfPoints() As Integer
    ''' <summary>
    ''' Takes an explicit clip rectangle, whereas IReportItem.Draw takes only the graphics context.
    ''' </summary>
    Sub DrawInClip(ByVal g As Graphics, ByVal clipRect As Rectangle)

End Interface
