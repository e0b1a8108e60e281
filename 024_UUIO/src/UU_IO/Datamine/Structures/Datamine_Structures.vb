Imports System.ComponentModel
Imports calmeZo.Utilities
Imports System.XML

Namespace UU_IO.Datamine.Structures
<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class Point
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property Id As String
    ''' <summary>
    ''' Any Point matches, including a subclass. Coordinates must be exactly equal with no
    ''' tolerance, so 1.0 and 1.0000001 differ.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is Point Then
            Return False
        End If
        Dim pointObj As Datamine.Structures.Point = DirectCast(obj, Datamine.Structures.Point)

        ' Id is part of the match, so two points at the same spot with different Ids are not
        ' equal.
        Return X = pointObj.X AndAlso Y = pointObj.Y AndAlso
            Z = pointObj.Z AndAlso Id = pointObj.Id
    End Function
    ''' <summary>
    ''' Overriding on the equals prohibits HashCode free results
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetHashCode() As Integer
        ' A missing Id hashes like an empty one, as Equals treats Nothing and "" as equal.
        ' Xor ignores order, so swapping X and Y keeps the hash,
        ' but Equals still tells the two points apart.
        Return Me.X.GetHashCode() Xor Me.Y.GetHashCode() Xor _
               Me.Z.GetHashCode() Xor If(Me.Id, String.Empty).GetHashCode()
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(Point))
    End Sub
End Class

<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class WireframePoint
    Public Sub New(ByVal id As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.ID = id
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property ID As Integer
    ''' <summary>
    ''' Unlike Point, the ID is ignored here. Points at the same coordinates are equal whatever
    ''' their IDs, so a set keeps only one of several coincident points.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is WireframePoint Then
            Return False
        End If
        Dim pointObj As Datamine.Structures.WireframePoint = DirectCast(obj, Datamine.Structures.WireframePoint)

        Return X = pointObj.X AndAlso Y = pointObj.Y AndAlso
            Z = pointObj.Z
    End Function
    ''' <summary>
    ''' Overriding on the equals prohibits HashCode free results
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetHashCode() As Integer
        ' ID is left out to agree with Equals, because equal points must hash alike.
        Return Me.X.GetHashCode() Xor Me.Y.GetHashCode() Xor _
               Me.Z.GetHashCode()
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(WireframePoint))
    End Sub
End Class
''' <summary>
''' A triangle consisting of three point IDs 
''' </summary>
''' <remarks></remarks>
<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class WireframeTriangle
    Public Sub New(ByVal pid1 As Integer, ByVal pid2 As Integer, ByVal pid3 As Integer, ByVal id As Integer)
        Me.PID1 = pid1
        Me.PID2 = pid2
        Me.PID3 = pid3
        Me.ID = id
    End Sub

    Public Property ID As Integer
    ''' <summary>
    ''' PointID of the first vertex
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PID1 As Integer
    ''' <summary>
    ''' PointID of the second vertex
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PID2 As Integer
    ''' <summary>
    ''' PointID of the third vertex
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PID3 As Integer
    Public Property Group As Integer
    ''' <summary>
    ''' Used to track if this triangle is already added to the final TriSet
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property added As Boolean
    ''' <summary>
    ''' CETI file's order of points is:
    ''' 123 , 231 , 312. Needs to be renewed
    ''' to 123 231 312 for .dxf
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property needsToBeReWound As Boolean
    ''' <summary>
    ''' Used to mark the north face of the triangle
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property windingChecked As Boolean
    Public Property Color As Integer
    Public Property Surface As Integer
    Public Property SurfaceID As Integer
    Public Property M4DNUM As Integer
    ''' <summary>
    ''' Check if two triangles are the same
    ''' </summary>
    ''' <param name="obj">The triangle to compare against.</param>
    ''' <returns>Boolean true or false </returns>
    ''' <remarks>Checks numerically instead of sequential, so that there
    ''' can be no "accidental" duplicates in a triangle set.</remarks>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' Only the three point IDs count. ID, Group, Color, Surface and the flags play no part.
        If obj Is Nothing OrElse Not TypeOf obj Is WireframeTriangle Then
            Return False
        End If
        Dim triObj As Datamine.Structures.WireframeTriangle _
            = DirectCast(obj,
                         Datamine.Structures.WireframeTriangle)
        Dim numeric_this As Integer()
        Dim numeric_that As Integer()

        ' Has to be sorted first for more relable compare results
        numeric_this = {Me.PID1, Me.PID2, Me.PID3}
        ' Sorting makes the comparison ignore vertex order and winding. For example, {3,1,2} and
        ' {1,2,3} both become {1,2,3} and are equal.
        Array.Sort(numeric_this)
        numeric_that = {triObj.PID1, triObj.PID2, triObj.PID3}
        Array.Sort(numeric_that)
        For indexer As Integer = 0 To 2
            If numeric_this(indexer) <> numeric_that(indexer) Then

                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Overriding on the equals prohibits HashCode free results
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetHashCode() As Integer
        ' Xor ignores order, so every ordering of the same three IDs hashes alike, which matches
        ' Equals. For 1,2,3 the hash is 1 Xor 2 Xor 3 = 0. Changing a PID after the triangle is in
        ' a hash set or dictionary changes its hash, and the entry can then no longer be found.
        Return Me.PID1.GetHashCode() Xor Me.PID2.GetHashCode() Xor _
               Me.PID3.GetHashCode()
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(WireframeTriangle))
    End Sub
End Class

End Namespace
