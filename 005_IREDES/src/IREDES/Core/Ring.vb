Imports UUBase.Common.Math.Geometry
Imports c = UUBase.Common.Shared
Imports IREDES.Core.IREDES_Base
Imports System.ComponentModel

Namespace IREDES.Core

    Partial Public Class Ring
        Implements IEquatable(Of Ring)

        Public ReadOnly Property Name As String

        Public ReadOnly Property Origin As Point3

        Public Property ReferenceLineIntersection As Point3

        ''' <summary>
        ''' This normally defines the origin of the transformation of the ring to
        ''' cartesian coordinates. In some cases the transformation origin should be
        ''' still the reference line origin.
        ''' </summary>
        ''' <returns></returns>
        Public Property UseReferenceLineIntersectionAsTransformationOrigin As Boolean
        Public Property AlternateTransformationOrigin As Point3
        Public Property UseAlternateTransformationOrigin As Boolean

        ''' <summary>
        ''' Basis for calculating the orthonormal basis vectors in transformation
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property RingPlane As Plane3

        Public ReadOnly Property OrthoNormalBasisVectors As OrthoNormalBasis

        Public ReadOnly Property Holes As Holes
        Public ReadOnly Property SlotHoles As Holes


        Public Property TunnelOutLines As List(Of Line)

        ''' <summary>
        ''' A ring of the given plane, its holes and slot holes empty.
        ''' </summary>
        Public Sub New(name As String, ringPlane As Plane3, origin As Point3)
            _Name = name
            _RingPlane = ringPlane
            _Origin = origin
            _Holes = New Holes
            _SlotHoles = New Holes
            TunnelOutLines = New List(Of Line)
            CalculateOrthoNormalBasisVectors()
        End Sub

        Public Sub New(name As String, normal As Vector3, origin As Point3)
            Me.New(name, New Plane3(origin, normal), origin)
        End Sub

        ''' <summary>
        ''' A ring of the same plane, origin, transformation, outlines and NAV points, with no holes.
        ''' </summary>
        Public Sub New(ring As Ring)
            Me.New(ring.Name, ring.RingPlane, ring.Origin)
            ReferenceLineIntersection = ring.ReferenceLineIntersection
            UseReferenceLineIntersectionAsTransformationOrigin = ring.UseReferenceLineIntersectionAsTransformationOrigin
            AlternateTransformationOrigin = ring.AlternateTransformationOrigin
            UseAlternateTransformationOrigin = ring.UseAlternateTransformationOrigin
            TransformationType = ring.TransformationType
            TunnelOutLines = ring.TunnelOutLines
            FrontNAVPoint = ring.FrontNAVPoint
            BackNAVPoint = ring.BackNAVPoint
            LeftNAVPoint = ring.LeftNAVPoint
            RightNAVPoint = ring.RightNAVPoint
        End Sub

        Public Property FrontNAVPoint As Point3
        Public Property BackNAVPoint As Point3
        Public Property LeftNAVPoint As Point3
        Public Property RightNAVPoint As Point3


        ''' <summary>
        ''' Rings are equal only when names match and both share the very same Origin and RingPlane
        ''' instances, since Is compares references.
        ''' </summary>
        Public Overloads Function Equals(other As Ring) As Boolean Implements IEquatable(Of Ring).Equals
            If other Is Nothing Then
                Return False
            End If

            If Object.ReferenceEquals(Me, other) Then
                Return True
            End If

            'for this only one ring should exist in the model for a stope
            Return String.Compare(Name, other.Name) = 0 AndAlso Origin Is other.Origin AndAlso Me.RingPlane Is other.RingPlane

        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            If TypeOf obj Is Ring Then
                Return Equals(DirectCast(obj, Ring))

            End If

            Return False
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Combines the same three members that Equals compares.
            Dim hash = Name.GetHashCode() Xor RingPlane.GetHashCode()
            If Origin IsNot Nothing Then
                hash = hash Xor Origin.GetHashCode()
            End If
            Return hash
        End Function

        ''' <summary>
        ''' Builds an orthonormal basis with Z as the ring plane normal and X and Y lying in the
        ''' plane.
        ''' </summary>
        Private Sub CalculateOrthoNormalBasisVectors()
            Dim xBasis As Vector3
            Dim yBasis As Vector3
            Dim vector As Vector3 = New Vector3(0, 0, 1)
            Dim dotProduct = vector.dotProduct(RingPlane.normal)

            ' When the normal is vertical (dot with up within 1e-11 of ±1), up cross normal is
            ' near zero and cannot give an in-plane axis, so fixed axes are used instead.
            If System.Math.Abs(System.Math.Abs(dotProduct) - 1) <= 0.00000000001 Then
                'Doesn't work well for a plane that has a normal vector (0,0,1) and (0,0,-1)...needs a good work around
                xBasis = Vector3.East
                yBasis = Vector3.North
                _OrthoNormalBasisVectors = New OrthoNormalBasis
                _OrthoNormalBasisVectors.XAxis = xBasis
            Else
                'working definition here is Y as Z cross X
                xBasis = Vector3.cross(vector, RingPlane.normal).norm
                ' Normal cross X makes (X, Y, normal) right-handed. For normal (1,0,0): X =
                ' (0,1,0), Y = (0,0,1).
                yBasis = Vector3.cross(RingPlane.normal, xBasis).norm
                _OrthoNormalBasisVectors = New OrthoNormalBasis
                _OrthoNormalBasisVectors.XAxis = xBasis
            End If

            ' Both branches share the Y and Z assignment, so each must set yBasis.
            _OrthoNormalBasisVectors.YAxis = yBasis
            _OrthoNormalBasisVectors.ZAxis = RingPlane.normal

        End Sub

        ''' <summary>
        ''' Picks the three axes for a transformation type from the in-plane horizontal axis, the
        ''' horizontal part of the reversed normal, and vertical up. The trailing R or L gives
        ''' handedness. For normal (1,0,0), XYL gives X = (0,1,0), Y = (0,0,1), Z = (-1,0,0), a
        ''' left-handed set. XYR flips Z to (1,0,0).
        ''' </summary>
        Private Function GetOrthNormalBasisVectors(transformationType As Transformation) As Tuple(Of Vector3, Vector3, Vector3)
            Dim XBasisVector As Vector3
            Dim YBasisVector As Vector3
            Dim ZBasisVector As Vector3

            Dim basisVector As Vector3
            Dim baseVector As Vector3
            Dim planeNormal As Vector3
            Dim vector As Vector3

            XBasisVector = Nothing
            YBasisVector = Nothing
            ZBasisVector = Nothing
            'need the handedness of the vector
            planeNormal = -1 * RingPlane.normal
            ' Reads the cached basis, so CalculateOrthoNormalBasisVectors must have run first.
            basisVector = OrthoNormalBasisVectors.XAxis
            ' Up cross the in-plane horizontal axis gives the horizontal part of the reversed
            ' normal, and stays defined for a horizontal ring plane.
            baseVector = Vector3.cross(New Vector3(0, 0, 1), basisVector).norm
            vector = New Vector3(0, 0, 1)

            Select Case transformationType
                Case Transformation.XYL
                    XBasisVector = basisVector
                    YBasisVector = vector
                    ZBasisVector = baseVector
                    Exit Select

                Case Transformation.XZL
                    XBasisVector = basisVector
                    YBasisVector = -1 * baseVector
                    ZBasisVector = vector
                    Exit Select

                Case Transformation.YXL
                    XBasisVector = baseVector
                    YBasisVector = -1 * vector
                    ZBasisVector = basisVector
                    Exit Select

                Case Transformation.YZL
                    XBasisVector = baseVector
                    YBasisVector = basisVector
                    ZBasisVector = vector
                    Exit Select

                Case Transformation.ZXL
                    XBasisVector = vector
                    YBasisVector = baseVector
                    ZBasisVector = basisVector

                Case Transformation.ZYL
                    XBasisVector = vector
                    YBasisVector = -1 * basisVector
                    ZBasisVector = baseVector

                Case Transformation.ZminusX
                    XBasisVector = vector
                    YBasisVector = -1 * baseVector
                    ZBasisVector = -1 * basisVector

                Case Transformation.XYR
                    XBasisVector = basisVector
                    YBasisVector = vector
                    ZBasisVector = -1 * baseVector

                Case Transformation.XZR
                    XBasisVector = basisVector
                    YBasisVector = baseVector
                    ZBasisVector = vector

                Case Transformation.YXR
                    XBasisVector = baseVector
                    YBasisVector = vector
                    ZBasisVector = basisVector

                Case Transformation.YZR
                    XBasisVector = baseVector
                    YBasisVector = -1 * basisVector
                    ZBasisVector = vector

                Case Transformation.ZXR
                    XBasisVector = vector
                    YBasisVector = -1 * baseVector
                    ZBasisVector = basisVector

                Case Transformation.ZYR
                    XBasisVector = vector
                    YBasisVector = basisVector
                    ZBasisVector = baseVector

            End Select

            Return New Tuple(Of Vector3, Vector3, Vector3)(XBasisVector, YBasisVector, ZBasisVector)
        End Function

        ''' <summary>
        ''' For managing look back
        ''' </summary>
        ''' <returns></returns>
        Public Property TransformationType As Transformation


        Public Structure OrthoNormalBasis
            Public XAxis As Vector3
            Public YAxis As Vector3
            Public ZAxis As Vector3

        End Structure

        ''' <summary>
        ''' We are Ring we turn into XZ dimentional datasets. 
        ''' The datasets themeselves will define the order of tunnel
        ''' out and the gen of each hole. 
        ''' Mutiply them by the convert to XZ transform and translate
        ''' them back to the origin
        ''' </summary>
        ''' <returns></returns>
        Public Function GetTransform() As Double(,)
            ' Uses the ring's own TransformationType.
            Return GetTransform(TransformationType)
        End Function

        ''' <summary>
        ''' Each row is one axis from the tuple, in order, with translation -origin·axis. A point p
        ''' maps to axis·(p - origin). With XYR, normal (1,0,0) and origin (10,0,0), point (12,3,4)
        ''' maps to (3,4,2).
        ''' </summary>
        Private Function GetTransform(transformType As Transformation) As Double(,)

            Dim zaxis, yaxis As Vector3
            Dim radiusVector As Vector3
            Dim translateOrigin As Point3

            Dim result = GetOrthNormalBasisVectors(transformType)
            radiusVector = result.Item1
            zaxis = result.Item2
            yaxis = result.Item3


            translateOrigin = Origin

            ' The alternate origin is used only when its flag is set and it is not Nothing.
            ' Otherwise Origin stays.
            If UseAlternateTransformationOrigin Then

                If Not AlternateTransformationOrigin Is Nothing Then
                    translateOrigin = AlternateTransformationOrigin
                End If

            End If

            ' This is checked last, so the reference line intersection wins when both flags are
            ' set.
            If UseReferenceLineIntersectionAsTransformationOrigin Then

                If ReferenceLineIntersection IsNot Nothing Then
                    translateOrigin = ReferenceLineIntersection
                End If

            End If

            'To get the inversion of this matrix transpose it

            'Translate back to the relative
            Return {{radiusVector.x, radiusVector.y, radiusVector.z, -translateOrigin.dotProduct(radiusVector)},
                {zaxis.x, zaxis.y, zaxis.z, -translateOrigin.dotProduct(zaxis)},
                    {yaxis.x, yaxis.y, yaxis.z, -translateOrigin.dotProduct(yaxis)},
                        {0, 0, 0, 1}}

        End Function

        ''' <summary>
        ''' Only Holes are passed through the matrix. The name, plane and origin go to the new ring
        ''' unchanged.
        ''' </summary>
        Public Function transfrom(transformation As Double(,)) As Ring
            Dim newRing As Ring

            newRing = New Ring(Name, RingPlane, Origin)

            newRing.Holes.AddRange(Holes.transfrom(transformation))

            Return newRing
        End Function

        ''' <summary>
        ''' Relies on enum order: values 0 to 5 are the R types and 6 to 11 the L types. ZminusX
        ''' (12) reports LHS. Any other value reports RHS.
        ''' </summary>
        Public Function GetHandedness() As CoordinateSystemConvention
            Dim transformType = TransformationType
            Dim handedness As CoordinateSystemConvention
            Dim transformationAsNumber As Integer

            transformationAsNumber = transformType

            Select Case transformationAsNumber
                Case 0 To 5 'xyr, xzr, yxr, yzr, zxr, zyr
                    handedness = CoordinateSystemConvention.RHS
                Case 6 To 12 'xyl, xzl, yxl, yzl, zxl, zyl, zminusx
                    handedness = CoordinateSystemConvention.LHS
                Case Else
                    handedness = CoordinateSystemConvention.RHS
            End Select

            Return handedness
        End Function

        ''' <summary>
        ''' Uses a coordinate plane built from RingPlane.
        ''' </summary>
        Public Sub UpdateNAVPoints(origin As Point3)

            UpdateNAVPoints(New CoordinatePlane3(RingPlane), origin)
        End Sub

        ''' <summary>
        ''' Translate the NAV points to the current ring system.
        ''' Update the four NAV Points Front, Back, Left and Right of the current
        ''' ring.
        ''' </summary>
        ''' <param name="navOrigin"></param>
        Private Sub UpdateNAVPoints(coordPlane As CoordinatePlane3, navOrigin As Point3)
            Select Case True

                ' With no origin or plane, the existing NAV points are kept unchanged.
                Case navOrigin Is Nothing OrElse coordPlane Is Nothing
                    Return
                Case Else
                    ' Back and front sit 1.0 times the normalized vector on either side of the
                    ' origin. The vector is built from the normal's azimuth with 0 as the second
                    ' argument.
                    With Vector3.CreateNormalVector(coordPlane.normal.azimuth, 0)
                        BackNAVPoint = navOrigin + 1.0 * .norm
                        FrontNAVPoint = navOrigin - 1.0 * .norm
                    End With

                    ' Left and right are offset 1.0 times the plane's uVector.
                    LeftNAVPoint = navOrigin - 1.0 * coordPlane.uVector
                    RightNAVPoint = navOrigin + 1.0 * coordPlane.uVector
            End Select

        End Sub

        ''' <summary>
        ''' The order is read by GetHandedness as numbers, so inserting or reordering values changes
        ''' the reported handedness.
        ''' </summary>
        Public Enum Transformation
            XYR
            XZR
            YXR
            YZR
            ZXR
            ZYR
            XYL
            XZL
            YXL
            YZL
            ZXL
            ZYL
            ZminusX
        End Enum

    End Class
End Namespace
