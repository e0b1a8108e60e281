' Exposes what an exportable item is made of: its name, holes, rings and reference lines, and the
' points at hole collars, toes and ring pivots.
Imports System.Collections.Generic
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Public Interface IExportable
#Region "Public Interface"
    Function Name() As String
    Function GetHoles() As List(Of Hole)
    ''' <summary>
    ''' Each tuple pairs a point with the ring and hole it belongs to.
    ''' </summary>
    Function GetHoleCollars() As List(Of Tuple(Of Point3, RingEntity, Hole))
    Function GetHoleToes() As List(Of Tuple(Of Point3, RingEntity, Hole))
    Function GetHolePivots() As List(Of Tuple(Of Point3, RingEntity))
    Function GetRings() As List(Of RingEntity)
    Function GetReferenceLines() As List(Of AegisPath)
#End Region
End Interface
