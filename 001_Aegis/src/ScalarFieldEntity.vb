' Holds a scalar field sampled on a regular grid inside an oriented box, where grid point (i, j,
' k) sits at Origin + i*U + j*V + k*W and its value sits in a flat Single array at i + j*URes +
' k*URes*VRes. The same array and dimensions feed the lazily cached maxima, the box outline
' drawing, the planar slice rendering, the threshold bit grid and the binary serialization. An
' optional cell mask hides cells during slicing; hasBooleanGrid chooses its layout, either one
' byte per cell with a bit per tetrahedron or one bit per cell in byte-padded rows. ReadFromStream
' and WriteToStream must keep the same field order, because the reader derives array lengths from
' earlier fields rather than from length prefixes.
Imports UUBase.Common.Math.Geometry
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Serialization
Imports System.Threading
Imports System.Drawing.Imaging
Imports UUBase.Common.Math.Units

Partial Public Class ScalarFieldEntity
    Inherits AbstractCADEntity

#Region "Private Instance Variable"

    ''' <summary>
    ''' Grid point (0, 0, 0); SliceToBitmap maps world points back to grid coordinates relative to
    ''' it.
    ''' </summary>
    Private pOrigin As Point3
    ''' <summary>
    ''' Step vectors between neighbouring grid points; SliceToBitmap inverts the matrix they form,
    ''' so they must be linearly independent or its determinant is zero.
    ''' </summary>
    Private pU, pV, pW As Vector3
    ''' <summary>
    ''' Grid point counts per axis; loops over pData run to their product, not to pData.Length, so
    ''' the array must hold at least URes*VRes*WRes values.
    ''' </summary>
    Private pURes, pVRes, pWRes As Integer
    ''' <summary>
    ''' One value per grid point; NaN marks a missing value, skipped by the maxima and left
    ''' transparent in slices, while either infinity is drawn as a solid marker color.
    ''' </summary>
    Private pData As Single()
    ''' <summary>
    ''' Selects the layout of pBooleanGrid: True means one byte per cell, False means one bit per
    ''' cell; it is also stored in the stream so ReadFromStream can size the mask.
    ''' </summary>
    Private hasBooleanGrid As Boolean
    ''' <summary>
    ''' Optional cell mask; Nothing means every cell inside the grid is drawn. Its length is not
    ''' checked against the dimensions here.
    ''' </summary>
    Private pBooleanGrid As Byte()
    ''' <summary>
    ''' May be Nothing; WriteToStream then writes only a False presence flag.
    ''' </summary>
    Private pUnits As UnitConverter

    Private Const TOLERANCE As Double = 0.000001

#End Region

    ''' <summary>
    ''' Builds a field with no cell mask by passing hasBooleanGrid False and Nothing to the full
    ''' constructor.
    ''' </summary>
    Public Sub New(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, data As Single(), units As UnitConverter)
        Me.New(origin, u, v, w, uRes, vRes, wRes, data, False, Nothing, units)
    End Sub

    ''' <summary>A field on the grid given, with its boolean grid (layout chosen by hasBooleanGrid) or Nothing.</summary>
    Public Sub New(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, data As Single(), hasBooleanGrid As Boolean, booleanGrid As Byte(), units As UnitConverter)
        ' Arguments are stored as given; the data and mask arrays are kept by reference, so a
        ' caller changing them afterwards changes this field, and the cached maxima will not
        ' notice.
        pOrigin = origin
        pU = u
        pV = v
        pW = w
        pURes = uRes
        pVRes = vRes
        pWRes = wRes
        pData = data
        Me.hasBooleanGrid = hasBooleanGrid
        pBooleanGrid = booleanGrid
        pUnits = units
        ' NaN means not yet computed; MaxValue and MaxBoundaryValue fill these on first access.
        pMaxValue = Single.NaN
        pMaxBoundaryValue = Single.NaN
    End Sub

    ''' <summary>A field read back from a stream, as WriteToStream wrote it.</summary>
    Public Sub New(inputStream As Stream)
        ' Reset before reading so the first maximum query scans the loaded data.
        pMaxValue = Single.NaN
        pMaxBoundaryValue = Single.NaN
        ' Any exception thrown while reading the version, dimensions or values aborts
        ' construction.
        ReadFromStream(inputStream)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Equals the name passed to OnPropertyChanged by the WhiteValue setter, for listeners
    ''' comparing names.
    ''' </summary>
    Public Const WHITE_VALUE_PROPERTY_IDENTIFIER As String = "WhiteValue"
    Private pWhiteValue As Single
    ''' <summary>
    ''' Value at which the color scale reaches its end.
    ''' </summary>
    Public Property WhiteValue As Single
        Get
            Return pWhiteValue
        End Get
        Set(value As Single)
            ' Raises the change only for a new value; because NaN compares unequal to everything,
            ' assigning NaN always raises it. SliceToBitmap divides every value by this, so with 0
            ' positive values map to white and negative ones to blue.
            If pWhiteValue <> value Then
                pWhiteValue = value
                Me.OnPropertyChanged("WhiteValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Equals the name passed to OnPropertyChanged by the ID setter.
    ''' </summary>
    Public Const PI_ID As String = "ID"
    Private pID As String
    Public Property ID As String
        Get
            Return pID
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so switching
            ' between them neither stores the new value nor raises the change.
            If value <> pID Then
                pID = value
                Me.OnPropertyChanged("ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caches for MaxValue and MaxBoundaryValue; only the constructors reset them to NaN, so they
    ''' keep the result of the first scan.
    ''' </summary>
    Private pMaxValue As Single
    Private pMaxBoundaryValue As Single

    Private Const MAX_CACHE_SIZE_INT As Integer = 5

#End Region

#Region "Public Read-only Property"
    ''' <summary>
    ''' Position of the smallest point of the vector-oriented box.
    ''' </summary>
    Public ReadOnly Property Origin As Point3
        Get
            Return pOrigin
        End Get
    End Property

    ''' <summary>
    ''' Cell vector of the oriented box along U.
    ''' </summary>
    Public ReadOnly Property U As Vector3
        Get
            Return pU
        End Get
    End Property

    ''' <summary>
    ''' Cell vector of the oriented box along V.
    ''' </summary>
    Public ReadOnly Property V As Vector3
        Get
            Return pV
        End Get
    End Property

    ''' <summary>
    ''' Cell vector of the oriented box along W.
    ''' </summary>
    Public ReadOnly Property W As Vector3
        Get
            Return pW
        End Get
    End Property

    ''' <summary>
    ''' Number of grid points along U.
    ''' </summary>
    Public ReadOnly Property URes As Integer
        Get
            Return pURes
        End Get
    End Property

    ''' <summary>
    ''' Number of grid points along V.
    ''' </summary>
    Public ReadOnly Property VRes As Integer
        Get
            Return pVRes
        End Get
    End Property

    ''' <summary>
    ''' Number of grid points along W.
    ''' </summary>
    Public ReadOnly Property WRes As Integer
        Get
            Return pWRes
        End Get
    End Property

    ''' <summary>
    ''' Scalar data, indexed as i + j * URes + k * URes * VRes (zero-based).
    ''' </summary>
    Public ReadOnly Property Data As Single()
        Get
            Return pData
        End Get
    End Property

    ''' <summary>
    ''' Measure units.
    ''' </summary>
    Public ReadOnly Property Units As UnitConverter
        Get
            Return pUnits
        End Get
    End Property

    ''' <summary>
    ''' Scans every grid point once, keeping the largest non-NaN value, and caches it. It starts
    ''' from negative infinity, so an all-NaN or empty grid yields negative infinity, which is
    ''' cached like any other result. Example: values NaN, 2, 5 give 5; a positive infinity in the
    ''' data becomes the maximum.
    ''' </summary>
    Public ReadOnly Property MaxValue As Single
        Get
            If Single.IsNaN(pMaxValue) Then
                pMaxValue = Single.NegativeInfinity
                For pos = 0 To pURes * pVRes * pWRes - 1
                    Dim res As Single = pData(pos)
                    If Not Single.IsNaN(res) Then
                        pMaxValue = Math.Max(pMaxValue, res)
                    End If
                Next
            End If
            Return pMaxValue
        End Get
    End Property

    ''' <summary>
    ''' Largest non-NaN value over the six outer faces, each face point visited once when every
    ''' dimension is at least 2: full bottom and top layers, then the first and last rows of each
    ''' inner layer, then the first and last columns of each inner row. For a 3x3x3 grid that is 9 +
    ''' 9 + 3 + 3 + 2 = 26 points, all but the centre. An empty or all-NaN boundary yields cached
    ''' negative infinity.
    ''' </summary>
    Public ReadOnly Property MaxBoundaryValue As Single
        Get
            If Single.IsNaN(pMaxBoundaryValue) Then
                pMaxBoundaryValue = Single.NegativeInfinity

                ' Bottom and top faces
                For j As Integer = 0 To pVRes - 1
                    For i = 0 To pURes - 1
                        ' Layer k = 0.
                        Dim res As Single = pData(i + j * pURes)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                        ' Same (i, j) in the last layer k = WRes - 1; with WRes = 1 this reads the
                        ' bottom layer again, which does not change a maximum.
                        res = pData(i + j * pURes + (pWRes - 1) * pVRes * pURes)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                    Next
                Next

                ' Front and back faces
                For k As Integer = 1 To pWRes - 2
                    For i = 0 To pURes - 1
                        ' Inner layers only, since layers 0 and WRes - 1 were covered above; this
                        ' is row j = 0 of layer k.
                        Dim res As Single = pData(i + k * pURes * pVRes)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                        ' Last row j = VRes - 1 of layer k.
                        res = pData(i + (pVRes - 1) * pURes + k * pURes * pVRes)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                    Next
                Next

                ' Left and right faces
                For k As Integer = 1 To pWRes - 2
                    ' Rows 1 to VRes - 2 only; the end rows were taken in the previous loop,
                    ' leaving just the end columns.
                    For j As Integer = 1 To pVRes - 2
                        ' Column i = 0.
                        Dim res As Single = pData(j * pURes + k * pURes * pVRes)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                        ' Column i = URes - 1.
                        res = pData(j * pURes + k * pURes * pVRes + pURes - 1)
                        If Not Single.IsNaN(res) Then
                            pMaxBoundaryValue = Math.Max(pMaxBoundaryValue, res)
                        End If
                    Next
                Next
            End If
            Return pMaxBoundaryValue
        End Get
    End Property
#End Region


#Region "Draw methods"
    ''' <summary>
    ''' Draws the twelve edges of the box in black at width 1, the box spanning URes, VRes and WRes
    ''' steps along U, V and W from the origin.
    ''' </summary>
    Protected Overrides Sub drawEntity()
        ' Compute edge points
        Dim oa As Point3 = pOrigin
        ' Corners: oa is the origin, ob adds URes*U, oc adds VRes*V, od adds both, and oe to oh
        ' are the same four moved by WRes*W.
        Dim ob As Point3 = pOrigin + pURes * pU
        Dim oc As Point3 = pOrigin + pVRes * pV
        Dim od As Point3 = ob + pVRes * pV
        Dim oe As Point3 = pOrigin + pWRes * pW
        Dim [of] As Point3 = oe + pURes * pU
        Dim og As Point3 = oe + pVRes * pV
        Dim oh As Point3 = [of] + pVRes * pV

        ' Draw volume
        DrawLineSegment(oa, ob, 1.0F, Color.Black)
        DrawLineSegment(ob, od, 1.0F, Color.Black)
        DrawLineSegment(od, oc, 1.0F, Color.Black)
        DrawLineSegment(oc, oa, 1.0F, Color.Black)
        ' The four edges of the starting face come first, then the four edges along W from here,
        ' then the four edges of the opposite face.
        DrawLineSegment(oa, oe, 1.0F, Color.Black)
        DrawLineSegment(ob, [of], 1.0F, Color.Black)
        DrawLineSegment(oc, og, 1.0F, Color.Black)
        DrawLineSegment(od, oh, 1.0F, Color.Black)
        DrawLineSegment(oe, [of], 1.0F, Color.Black)
        DrawLineSegment([of], oh, 1.0F, Color.Black)
        DrawLineSegment(oh, og, 1.0F, Color.Black)
        DrawLineSegment(og, oe, 1.0F, Color.Black)
    End Sub

    ''' <summary>
    ''' Returns a new entity whose origin and step vectors are mapped by the given matrix, while
    ''' dimensions, layout flag, units and the data and mask arrays are passed on unchanged, the
    ''' arrays being shared. WhiteValue is copied as well; the ID stays unset on the copy.
    ''' </summary>
    Public Function Transform(transformation As Double(,)) As ScalarFieldEntity
        Dim res = New ScalarFieldEntity(pOrigin.transform(transformation), pU.transform(transformation), pV.transform(transformation), W.transform(transformation), pURes, pVRes, pWRes, pData, hasBooleanGrid, pBooleanGrid, pUnits)
        res.pWhiteValue = Me.pWhiteValue
        Return res
    End Function

    ''' <summary>
    ''' Ignores the plane and draws the whole outline, the same as drawEntity.
    ''' </summary>
    Protected Overrides Sub drawSliced(plane As Plane3)
        drawEntity()
    End Sub

    ''' <summary>
    ''' Renders the field where the plane cuts the box into an ARGB bitmap and returns it with the
    ''' rectangle it covers in the plane's own X and Z coordinates, or Nothing when no box edge
    ''' meets the plane. Each pixel is mapped from plane coordinates to world, then to fractional
    ''' grid coordinates, and colored from the sampled value; pixels outside the grid interior,
    ''' masked out or NaN stay fully transparent. Resolution, sampling and mask layout depend on
    ''' hasBooleanGrid and highQuality.
    ''' </summary>
    Public Function SliceToBitmap(plane As CoordinatePlane3, highQuality As Boolean) As Tuple(Of Bitmap, System.Drawing.RectangleF)

        ' Compute edge points
        Dim oa As Point3 = pOrigin
        Dim ob As Point3 = pOrigin + pURes * pU
        Dim oc As Point3 = pOrigin + pVRes * pV
        Dim od As Point3 = ob + pVRes * pV
        Dim oe As Point3 = pOrigin + pWRes * pW
        Dim [of] As Point3 = oe + pURes * pU
        Dim og As Point3 = oe + pVRes * pV
        Dim oh As Point3 = [of] + pVRes * pV

        Dim sectionPoints = New List(Of Point3)()

        ' The points where the box edges cross the plane outline the cut, and their extent sets
        ' the image size.
        For Each l In New LineSegment() {New LineSegment(oa, ob), New LineSegment(ob, od), New LineSegment(od, oc), New LineSegment(oc, oa), New LineSegment(oa, oe), New LineSegment(ob, [of]), New LineSegment(oc, og), New LineSegment(od, oh), New LineSegment(oe, [of]), New LineSegment([of], oh), New LineSegment(oh, og), New LineSegment(og, oe)}
            Dim sectionPoint = Intersections.SegmentIntersectionPoint(l, CType(plane, Plane3))
            If sectionPoint IsNot Nothing Then
                sectionPoints.Add(sectionPoint)
            End If
        Next

        ' No edge meets the plane, so there is nothing to draw.
        If sectionPoints.Count = 0 Then
            Return Nothing
        End If

        ' Cut points in the plane's frame, where the plane spans X and Z; Item1 and Item2 are used
        ' as the minimum and maximum corners.
        Dim bb = sectionPoints.Select(Function(p) p.transform(plane.getXZTransform())).boundingBox

        Dim minX As Double = bb.Item1.x
        Dim sizeX As Double = bb.Item2.x - minX

        Dim minZ As Double = bb.Item1.z
        Dim sizeZ As Double = bb.Item2.z - minZ

        Dim bmp As Bitmap = Nothing

        Dim pixelWidth As Integer = 0
        Dim pixelHeight As Integer = 0

        Dim pixelData As Byte() = Nothing

        ' Determinant of the matrix with columns U, V and W (U dotted with V cross W); zero when
        ' the vectors are coplanar.
        Dim det = -pU.z * pV.y * pW.x + pU.y * pV.z * pW.x + pU.z * pV.x * pW.y - pU.x * pV.z * pW.y - pU.y * pV.x * pW.z + pU.x * pV.y * pW.z

        ' Inverse of the affine map taking grid coordinates (i, j, k) to Origin + i*U + j*V + k*W,
        ' written out by cofactors, so applying it to a world point yields fractional grid
        ' coordinates. Example: Origin (10, 0, 0) with U, V, W of length 2 along the axes gives
        ' det 8, and world point (13, 1, 1) maps to (1.5, 0.5, 0.5).
        Dim inverseTransformation = New Double(,) {
            {(-pV.z * pW.y + pV.y * pW.z) / det, (pV.z * pW.x - pV.x * pW.z) / det, (-pV.y * pW.x + pV.x * pW.y) / det, (pOrigin.z * pV.y * pW.x - pOrigin.y * pV.z * pW.x - pOrigin.z * pV.x * pW.y + pOrigin.x * pV.z * pW.y + pOrigin.y * pV.x * pW.z - pOrigin.x * pV.y * pW.z) / det},
            {(pU.z * pW.y - pU.y * pW.z) / det, (-pU.z * pW.x + pU.x * pW.z) / det, (pU.y * pW.x - pU.x * pW.y) / det, (-pOrigin.z * pU.y * pW.x + pOrigin.y * pU.z * pW.x + pOrigin.z * pU.x * pW.y - pOrigin.x * pU.z * pW.y - pOrigin.y * pU.x * pW.z + pOrigin.x * pU.y * pW.z) / det},
            {(-pU.z * pV.y + pU.y * pV.z) / det, (pU.z * pV.x - pU.x * pV.z) / det, (-pU.y * pV.x + pU.x * pV.y) / det, (pOrigin.z * pU.y * pV.x - pOrigin.y * pU.z * pV.x - pOrigin.z * pU.x * pV.y + pOrigin.x * pU.z * pV.y + pOrigin.y * pU.x * pV.z - pOrigin.x * pU.y * pV.z) / det},
            {0.0, 0.0, 0.0, (-pU.z * pV.y * pW.x + pU.y * pV.z * pW.x + pU.z * pV.x * pW.y - pU.x * pV.z * pW.y - pU.y * pV.x * pW.z + pU.x * pV.y * pW.z) / det}
        }

        ' Takes plane-local X and Z coordinates back to world, undoing the transform used for the
        ' bounding box.
        Dim reverseTransformation = plane.getInverseXZTransform()

        If hasBooleanGrid Then

            ' 32 pixels per plane unit in high quality, 1 otherwise; CInt first rounds the extent
            ' to the nearest whole unit, so a 10.4-unit cut becomes 320 or 10 pixels.
            pixelWidth = CInt(sizeX) * (If(highQuality, 32, 1))
            pixelHeight = CInt(sizeZ) * (If(highQuality, 32, 1))

            ' Pads the width up to a multiple of 4, e.g. 10 to 12; sample steps below divide by
            ' the padded width, so the padding spreads the samples over the same extent instead of
            ' adding empty columns.
            If pixelWidth Mod 4 <> 0 Then
                pixelWidth += 4 - pixelWidth Mod 4
            End If

            bmp = New System.Drawing.Bitmap(pixelWidth, pixelHeight, PixelFormat.Format32bppArgb)
            ' Four bytes per pixel, row after row, copied into the bitmap in one block at the end;
            ' a fresh array is all zero, so any pixel never written stays fully transparent.
            pixelData = New Byte(0 To 4 * pixelWidth * pixelHeight - 1) {}

            If highQuality Then

                For j As Integer = 0 To pixelHeight - 1
                    ' Centre of pixel (0, j) in grid coordinates; rows start at minZ, so row 0,
                    ' the bitmap's top row, holds the smallest plane Z.
                    Dim o = New Point3(minX + sizeX / pixelWidth / 2.0, 0, minZ + j * sizeZ / pixelHeight + sizeZ / pixelHeight / 2.0).transform(reverseTransformation).transform(inverseTransformation)
                    ' Grid-coordinate step between horizontally adjacent pixel centres.
                    Dim v = sizeX / pixelWidth * Vector3.East.transform(reverseTransformation).transform(inverseTransformation)
                    For i = 0 To pixelWidth - 1
                        Dim x = o.x + i * v.x, y = o.y + i * v.y, z = o.z + i * v.z
                        ' Strict bounds keep xInt + 1, yInt + 1 and zInt + 1 inside the grid: x <
                        ' URes - 1 gives xInt at most URes - 2. Samples on or beyond the outer
                        ' faces stay transparent.
                        If x > 0 AndAlso x < pURes - 1 AndAlso y > 0 AndAlso y < pVRes - 1 AndAlso z > 0 AndAlso z < pWRes - 1 Then
                            ' Cell index and position inside it, each factor in [0, 1).
                            Dim xInt As Integer = CInt(Math.Floor(x)), yInt As Integer = CInt(Math.Floor(y)), zInt As Integer = CInt(Math.Floor(z))
                            Dim xFactor As Double = x - xInt, yFactor As Double = y - yInt, zFactor As Double = z - zInt
                            Dim value0 As Single = 0, value1 As Single = 0, value2 As Single = 0, value3 As Single = 0, value4 As Single = 0
                            ' Tetrahedral interpolation: the cell is split into six tetrahedra
                            ' sharing the diagonal from corner 000 to corner 111, chosen by the
                            ' order of the three factors. Each has its own bit in the cell's mask
                            ' byte (bit 0: x >= y >= z, 1: y > x >= z, 2: y >= z > x, 3: z > y >
                            ' x, 4: z > x >= y, 5: x >= z > y), and a cleared bit skips the pixel.
                            ' Example x 0.6, y 0.3, z 0.1: weights 0.3 on 100, 0.2 on 110, 0.1 on
                            ' 111, leaving 0.4 on 000.
                            If xFactor >= yFactor Then
                                If yFactor >= zFactor Then
                                    ' One mask byte per cell, indexed like the data but over URes
                                    ' - 1 by VRes - 1 cells.
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 0) = 0 Then
                                        Continue For
                                    End If
                                    ' value0 to value2 are the weights of the path 000, 100, 110,
                                    ' 111; value3 and value4 hold this tetrahedron's two middle
                                    ' corners.
                                    value0 = CSng(xFactor - yFactor)
                                    value1 = CSng(yFactor - zFactor)
                                    value2 = CSng(zFactor)
                                    value3 = pData(xInt + 1 + yInt * pURes + zInt * pURes * pVRes)
                                    value4 = pData(xInt + 1 + (yInt + 1) * pURes + zInt * pURes * pVRes)
                                ElseIf xFactor >= zFactor Then
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 5) = 0 Then
                                        Continue For
                                    End If
                                    value0 = CSng(xFactor - zFactor)
                                    value1 = CSng(zFactor - yFactor)
                                    value2 = CSng(yFactor)
                                    value3 = pData(xInt + 1 + yInt * pURes + zInt * pURes * pVRes)
                                    value4 = pData(xInt + 1 + yInt * pURes + (zInt + 1) * pURes * pVRes)
                                Else
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 4) = 0 Then
                                        Continue For
                                    End If
                                    value0 = CSng(zFactor - xFactor)
                                    value1 = CSng(xFactor - yFactor)
                                    value2 = CSng(yFactor)
                                    value3 = pData(xInt + yInt * pURes + (zInt + 1) * pURes * pVRes)
                                    value4 = pData(xInt + 1 + yInt * pURes + (zInt + 1) * pURes * pVRes)
                                End If
                            Else
                                If yFactor < zFactor Then
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 3) = 0 Then
                                        Continue For
                                    End If
                                    value0 = CSng(zFactor - yFactor)
                                    value1 = CSng(yFactor - xFactor)
                                    value2 = CSng(xFactor)
                                    value3 = pData(xInt + yInt * pURes + (zInt + 1) * pURes * pVRes)
                                    value4 = pData(xInt + (yInt + 1) * pURes + (zInt + 1) * pURes * pVRes)
                                ElseIf xFactor < zFactor Then
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 2) = 0 Then
                                        Continue For
                                    End If
                                    value0 = CSng(yFactor - zFactor)
                                    value1 = CSng(zFactor - xFactor)
                                    value2 = CSng(xFactor)
                                    value3 = pData(xInt + (yInt + 1) * pURes + zInt * pURes * pVRes)
                                    value4 = pData(xInt + (yInt + 1) * pURes + (zInt + 1) * pURes * pVRes)
                                Else
                                    If pBooleanGrid IsNot Nothing AndAlso (pBooleanGrid(xInt + yInt * (pURes - 1) + zInt * (pURes - 1) * (pVRes - 1)) And 1 << 1) = 0 Then
                                        Continue For
                                    End If
                                    value0 = CSng(yFactor - xFactor)
                                    value1 = CSng(xFactor - zFactor)
                                    value2 = CSng(zFactor)
                                    value3 = pData(xInt + (yInt + 1) * pURes + zInt * pURes * pVRes)
                                    value4 = pData(xInt + 1 + (yInt + 1) * pURes + zInt * pURes * pVRes)
                                End If
                            End If
                            Dim value As Single = pData(xInt + yInt * pURes + zInt * pURes * pVRes)
                            Dim value5 As Single = pData(xInt + 1 + (yInt + 1) * pURes + (zInt + 1) * pURes * pVRes)
                            ' Corner 000 plus the weighted differences toward the other three
                            ' corners; a NaN at any of the four corners makes the result NaN even
                            ' at zero weight, since NaN times zero is NaN.
                            Dim value8 As Single = value + value0 * (value3 - value) + value1 * (value4 - value) + value2 * (value5 - value)
                            ' Either infinity is drawn as opaque magenta; the bytes in memory are
                            ' blue, green, red, alpha.
                            If Single.IsInfinity(value8) Then
                                pixelData(4 * (i + j * pixelWidth)) = 255
                                pixelData(4 * (i + j * pixelWidth) + 1) = 0
                                pixelData(4 * (i + j * pixelWidth) + 2) = 255
                                pixelData(4 * (i + j * pixelWidth) + 3) = 255
                            ElseIf Not Single.IsNaN(value8) Then
                                ' Normalized by WhiteValue and clamped to [0, 1]: values at or
                                ' above WhiteValue reach the end of the scale, negative values its
                                ' start.
                                Dim colorValue = Math.Max(0.0F, Math.Min(1.0F, value8 / Me.WhiteValue))
                                ' Color scale: blue at 0, green at 0.5, yellow near 2/3, red at
                                ' 5/6, then fading to white at 1. Example 0.5: blue byte 1.5 - 1.5
                                ' = 0, green 2 - 0 clipped to 1, red below 0 clipped to 0, so pure
                                ' green.
                                If colorValue < 5.0 / 6.0 Then
                                    pixelData(4 * (i + j * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min(1.5 - 6 * Math.Abs(colorValue - 0.25), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min(2 - 6 * Math.Abs(colorValue - 0.5), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 2) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 3.0F), 1)))
                                Else
                                    ' From 5/6 upward red stays full while blue and green rise
                                    ' together; 0.9 gives about 40% of each, a pink, and 1 gives
                                    ' white.
                                    pixelData(4 * (i + j * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 2) = 255
                                End If
                                ' Slice colors are half transparent.
                                pixelData(4 * (i + j * pixelWidth) + 3) = 128
                            End If
                        End If
                    Next
                Next

            Else

                ' Fast path: rows are split across about two thirds of the processors, rounded up,
                ' so 8 processors give 6. Each row writes only its own span of pixelData, so
                ' iterations never touch the same bytes.
                Dim _maxDegreeOfParallelism = Convert.ToInt32(Math.Ceiling(2 * Environment.ProcessorCount / 3.0))
                Dim options = New ParallelOptions() With {
                    .MaxDegreeOfParallelism = _maxDegreeOfParallelism
                }
                Parallel.For(0, pixelHeight, options, Sub(y)

                                                          ' Unlike the high-quality path above, samples run
                                                          ' from the first edge of the extent to the last,
                                                          ' with steps of size / (count - 1).
                                                          Dim o = New Point3(minX, 0, minZ + y * sizeZ / (pixelHeight - 1)).transform(reverseTransformation).transform(inverseTransformation)
                                                          Dim v = sizeX / (pixelWidth - 1) * Vector3.East.transform(reverseTransformation).transform(inverseTransformation)
                                                          For i = 0 To pixelWidth - 1
                                                              Dim x = o.x + i * v.x, yP = o.y + i * v.y, z = o.z + i * v.z
                                                              If x > 0 AndAlso x < pURes - 1 AndAlso yP > 0 AndAlso yP < pVRes - 1 AndAlso z > 0 AndAlso z < pWRes - 1 Then
                                                                  ' Nearest grid point: CInt rounds to nearest, halves
                                                                  ' to even, so x 2.6 reads index 3. The mask is not
                                                                  ' consulted on this path.
                                                                  Dim value As Single = pData(CInt(x) + CInt(yP) * pURes + CInt(z) * pURes * pVRes)
                                                                  If Single.IsInfinity(value) Then
                                                                      pixelData(4 * (i + y * pixelWidth)) = 255
                                                                      pixelData(4 * (i + y * pixelWidth) + 1) = 0
                                                                      pixelData(4 * (i + y * pixelWidth) + 2) = 255
                                                                      pixelData(4 * (i + y * pixelWidth) + 3) = 255
                                                                  ElseIf Not Single.IsNaN(value) Then
                                                                      Dim colorValue As Single = Math.Max(0.0F, Math.Min(1.0F, value / Me.WhiteValue))
                                                                      If colorValue < 5.0 / 6.0 Then
                                                                          pixelData(4 * (i + y * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min(1.5 - 6 * Math.Abs(colorValue - 0.25), 1)))
                                                                          pixelData(4 * (i + y * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min(2 - 6 * Math.Abs(colorValue - 0.5), 1)))
                                                                          pixelData(4 * (i + y * pixelWidth) + 2) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 3.0F), 1)))
                                                                      Else
                                                                          pixelData(4 * (i + y * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                                                          pixelData(4 * (i + y * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                                                          pixelData(4 * (i + y * pixelWidth) + 2) = 255
                                                                      End If
                                                                      pixelData(4 * (i + y * pixelWidth) + 3) = 128
                                                                  End If
                                                              End If
                                                          Next

                                                      End Sub)

            End If

        Else

            ' 16 or 2 pixels per plane unit, each side capped at 4000 pixels; 4000 is a multiple
            ' of 4, so the padding below cannot exceed it. Example: a 300-unit cut in high quality
            ' gives 4800, capped to 4000.
            pixelWidth = Math.Min(4000, CInt(sizeX) * (If(highQuality, 16, 2)))
            pixelHeight = Math.Min(4000, CInt(sizeZ) * (If(highQuality, 16, 2)))

            If pixelWidth Mod 4 <> 0 Then
                pixelWidth += 4 - pixelWidth Mod 4
            End If

            bmp = New System.Drawing.Bitmap(pixelWidth, pixelHeight, PixelFormat.Format32bppArgb)
            pixelData = New Byte(0 To 4 * pixelWidth * pixelHeight - 1) {}

            If highQuality Then

                For j As Integer = 0 To pixelHeight - 1
                    ' Edge-to-edge sampling as in the fast paths, but with trilinear
                    ' interpolation.
                    Dim o = New Point3(minX, 0, minZ + j * sizeZ / (pixelHeight - 1)).transform(reverseTransformation).transform(inverseTransformation)
                    Dim v = sizeX / (pixelWidth - 1) * Vector3.East.transform(reverseTransformation).transform(inverseTransformation)
                    For i = 0 To pixelWidth - 1
                        Dim x = o.x + i * v.x, y = o.y + i * v.y, z = o.z + i * v.z
                        If x > 0 AndAlso x < pURes - 1 AndAlso y > 0 AndAlso y < pVRes - 1 AndAlso z > 0 AndAlso z < pWRes - 1 Then
                            Dim xInt As Integer = CInt(Math.Floor(x)), xFactor As Single = CSng(x - xInt), yInt As Integer = CInt(Math.Floor(y)), yFactor As Single = CSng(y - yInt), zInt As Integer = CInt(Math.Floor(z)), zFactor As Single = CSng(z - zInt)

                            ' Skip cells that are not part of the boolean grid
                            If pBooleanGrid IsNot Nothing Then
                                ' Bit-packed mask: one bit per cell, bit xInt Mod 8 of byte xInt \
                                ' 8 within a row, each row padded to whole bytes. Example URes 11:
                                ' 10 cells pad to 16 bits, 2 bytes per row, so cell (9, 2, 0) is
                                ' bit 1 of byte 5.
                                Dim bitIndex As Integer = xInt Mod 8
                                Dim rowSize As Integer = pURes - 1
                                If rowSize Mod 8 <> 0 Then
                                    rowSize += 8 - rowSize Mod 8
                                End If
                                Dim byteIndex As Integer = xInt \ 8 + yInt * (rowSize \ 8) + zInt * (rowSize \ 8) * (pVRes - 1)
                                If (pBooleanGrid(byteIndex) And 1 << bitIndex) = 0 Then
                                    Continue For
                                End If
                            End If

                            ' The eight corners of the cell, named by their x, y and z offsets.
                            Dim value000 As Single = pData(xInt + yInt * pURes + zInt * pURes * pVRes)
                            Dim value100 As Single = pData(xInt + 1 + yInt * pURes + zInt * pURes * pVRes)
                            Dim value010 As Single = pData(xInt + (yInt + 1) * pURes + zInt * pURes * pVRes)
                            Dim value110 As Single = pData(xInt + 1 + (yInt + 1) * pURes + zInt * pURes * pVRes)
                            Dim value001 As Single = pData(xInt + yInt * pURes + (zInt + 1) * pURes * pVRes)
                            Dim value101 As Single = pData(xInt + 1 + yInt * pURes + (zInt + 1) * pURes * pVRes)
                            Dim value011 As Single = pData(xInt + (yInt + 1) * pURes + (zInt + 1) * pURes * pVRes)
                            Dim value111 As Single = pData(xInt + 1 + (yInt + 1) * pURes + (zInt + 1) * pURes * pVRes)
                            ' Trilinear: blend along x, then y, then z. With every factor 0.5 the
                            ' result is the mean of the eight corners; any NaN corner makes it
                            ' NaN.
                            Dim value00 As Single = value000 * (1 - xFactor) + value100 * xFactor
                            Dim value10 As Single = value010 * (1 - xFactor) + value110 * xFactor
                            Dim value01 As Single = value001 * (1 - xFactor) + value101 * xFactor
                            Dim value11 As Single = value011 * (1 - xFactor) + value111 * xFactor
                            Dim value0 As Single = value00 * (1 - yFactor) + value10 * yFactor
                            Dim value1 As Single = value01 * (1 - yFactor) + value11 * yFactor
                            Dim value As Single = value0 * (1 - zFactor) + value1 * zFactor
                            ' The green byte keeps its initial zero, so this gives the same opaque
                            ' magenta as the other paths.
                            If Single.IsInfinity(value) Then
                                pixelData(4 * (i + j * pixelWidth)) = 255
                                pixelData(4 * (i + j * pixelWidth) + 2) = 255
                                pixelData(4 * (i + j * pixelWidth) + 3) = 255
                            ElseIf Not Single.IsNaN(value) Then
                                Dim colorValue = Math.Max(0.0F, Math.Min(1.0F, value / Me.WhiteValue))
                                If colorValue < 5.0 / 6.0 Then
                                    pixelData(4 * (i + j * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min(1.5 - 6 * Math.Abs(colorValue - 0.25), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min(2 - 6 * Math.Abs(colorValue - 0.5), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 2) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 3.0F), 1)))
                                Else
                                    pixelData(4 * (i + j * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                    pixelData(4 * (i + j * pixelWidth) + 2) = 255
                                End If
                                pixelData(4 * (i + j * pixelWidth) + 3) = 128
                            End If
                        End If
                    Next
                Next

            Else

                ' Same row-parallel nearest-point sampling as the byte-mask fast path; the mask is
                ' not consulted here either.
                Dim _maxDegreeOfParallelism = Convert.ToInt32(Math.Ceiling(2 * Environment.ProcessorCount / 3.0))
                Dim options = New ParallelOptions() With {
                  .MaxDegreeOfParallelism = _maxDegreeOfParallelism
                }
                Parallel.For(0, pixelHeight, options, Sub(y)

                                                          Dim o = New Point3(minX, 0, minZ + y * sizeZ / (pixelHeight - 1)).transform(reverseTransformation).transform(inverseTransformation)
                                                          Dim v = sizeX / (pixelWidth - 1) * Vector3.East.transform(reverseTransformation).transform(inverseTransformation)
                                                          For i = 0 To pixelWidth - 1
                                                              Dim x = o.x + i * v.x, yP = o.y + i * v.y, z = o.z + i * v.z
                                                              If x > 0 AndAlso x < pURes - 1 AndAlso yP > 0 AndAlso yP < pVRes - 1 AndAlso z > 0 Then
                                                                  If z < pWRes - 1 Then
                                                                      Dim value As Single = pData(CInt(x) + CInt(yP) * pURes + CInt(z) * pURes * pVRes)
                                                                      If Single.IsInfinity(value) Then
                                                                          pixelData(4 * (i + y * pixelWidth)) = 255
                                                                          pixelData(4 * (i + y * pixelWidth) + 2) = 255
                                                                          pixelData(4 * (i + y * pixelWidth) + 3) = 255
                                                                      ElseIf Not Single.IsNaN(value) Then
                                                                          Dim colorValue As Single = Math.Max(0.0F, Math.Min(1.0F, value / Me.WhiteValue))
                                                                          If colorValue < 5.0 / 6.0 Then
                                                                              pixelData(4 * (i + y * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min(1.5 - 6 * Math.Abs(colorValue - 0.25), 1)))
                                                                              pixelData(4 * (i + y * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min(2 - 6 * Math.Abs(colorValue - 0.5), 1)))
                                                                              pixelData(4 * (i + y * pixelWidth) + 2) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 3.0F), 1)))
                                                                          Else
                                                                              pixelData(4 * (i + y * pixelWidth)) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                                                              pixelData(4 * (i + y * pixelWidth) + 1) = CByte(255 * Math.Max(0, Math.Min((6 * colorValue - 5.0F), 1)))
                                                                              pixelData(4 * (i + y * pixelWidth) + 2) = 255
                                                                          End If
                                                                          pixelData(4 * (i + y * pixelWidth) + 3) = 128
                                                                      End If
                                                                  End If
                                                              End If
                                                          Next

                                                      End Sub)

            End If

        End If

        ' The row stride of a 32bpp bitmap is 4 * width, so the buffer copies over without per-row
        ' offsets.
        Dim bmpData = bmp.LockBits(New Rectangle(0, 0, pixelWidth, pixelHeight), ImageLockMode.ReadWrite, bmp.PixelFormat)
        System.Runtime.InteropServices.Marshal.Copy(pixelData, 0, bmpData.Scan0, 4 * pixelWidth * pixelHeight)
        bmp.UnlockBits(bmpData)

        ' Rectangle in the plane's X and Z from (minX, minZ) with the unpadded extent, which the
        ' padded bitmap spans in full.
        Return New Tuple(Of Bitmap, System.Drawing.RectangleF)(bmp, New System.Drawing.RectangleF(CSng(minX), CSng(minZ), CSng(sizeX), CSng(sizeZ)))

    End Function

    ''' <summary>
    ''' Packs one bit per grid point, set where the value is at least lowerBound; NaN never sets a
    ''' bit. Within a row, point i goes to bit i Mod 8 of byte i \ 8, each layer holding VRes rows
    ''' of bytesPerRow bytes. The result keeps this grid's geometry; on cancellation the loop stops
    ''' at the next layer and an OperationCanceledException is thrown instead of returning a partial
    ''' grid.
    ''' </summary>
    Public Function ExtractBooleanGridBelowThreshold(lowerBound As Single, cancellationToken As CancellationToken) As BooleanGrid

        ' CInt rounds half to even; URes 10 gives 1.75, so 2 bytes per row.
        Dim bytesPerRow As Integer = CInt(pURes / 8 + 0.5)
        Dim bytes = New Byte(bytesPerRow * pVRes * pWRes - 1) {}
        ' Runs through pData in storage order, matching i + j*URes + k*URes*VRes.
        Dim dataIndex As Integer = 0

        For k As Integer = 0 To pWRes - 1
            If cancellationToken.IsCancellationRequested Then
                Exit For
            End If
            For j As Integer = 0 To pVRes - 1
                Dim currentByte As Byte = 0
                Dim byteIndex As Integer = j * bytesPerRow + k * bytesPerRow * pVRes
                For i = 0 To pURes - 1
                    If pData(dataIndex) >= lowerBound Then
                        ' Each new bit enters at bit 7 and moves down one place per later point.
                        currentByte = CByte(currentByte Or 128)
                    End If
                    dataIndex += 1
                    ' After eight points the first has shifted to bit 0 and the eighth sits at bit
                    ' 7; the byte is stored before the shift below.
                    If i Mod 8 = 7 Then
                        bytes(byteIndex) = currentByte
                        byteIndex += 1
                        currentByte = 0
                    End If
                    currentByte >>= 1
                Next
                ' Align the bits of the last, incomplete byte
                If pURes Mod 8 <> 0 Then
                    ' Moves a partial byte down so point i still lands on bit i Mod 8. Example
                    ' URes 10: points 8 and 9 sit at bits 5 and 6, and a shift of 7 - 2 = 5 puts
                    ' them at bits 0 and 1.
                    currentByte >>= (7 - pURes Mod 8)
                    bytes(byteIndex) = currentByte
                End If
            Next
        Next

        ' Also throws when cancellation arrived after the last layer.
        cancellationToken.ThrowIfCancellationRequested()
        Return New BooleanGrid(pOrigin, pU, pV, pW, pURes, pVRes, pWRes, bytes)
    End Function

#End Region

#Region "IO"
    ''' <summary>
    ''' Reads the fields in the order WriteToStream writes them, accepting versions up to 5 and
    ''' skipping or defaulting what older versions lack. The cached maxima are not reset here.
    ''' </summary>
    Protected Sub ReadFromStream(inputStream As Stream)
        Dim bw = New BinaryReader(inputStream)
        ' The first Int32 is the format version; the version helper is given 5 as the highest this
        ' reader knows.
        Dim currentVersion As Integer = bw.ReadInt32()

        ' Now we know the version
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(5, currentVersion, Me.GetType().Name)

        ' and do the rest according to the version
        pOrigin = UUBase.Common.Serialization.BinaryReaderExtensions.ReadPoint3(bw)
        pU = UUBase.Common.Serialization.BinaryReaderExtensions.ReadVector3(bw)
        pV = UUBase.Common.Serialization.BinaryReaderExtensions.ReadVector3(bw)
        pW = UUBase.Common.Serialization.BinaryReaderExtensions.ReadVector3(bw)

        ' Not used anymore
        If currentVersion <= 2 Then
            ' Versions up to 2 hold one extra double after the vectors, read and discarded.
            bw.ReadDouble()
        End If

        pURes = bw.ReadInt32()
        pVRes = bw.ReadInt32()
        pWRes = bw.ReadInt32()
        ' Rejects negative counts and products that do not fit in an Integer, computed in Long so
        ' the check itself cannot overflow.
        If pURes < 0 OrElse pVRes < 0 OrElse pWRes < 0 OrElse
           CLng(pURes) * pVRes > Integer.MaxValue OrElse
           CLng(pURes) * pVRes * pWRes > Integer.MaxValue Then
            Throw New InvalidDataException("Invalid grid dimensions in " & Me.GetType().Name & ".")
        End If
        Dim cellCount As Long = CLng(pURes) * pVRes * pWRes
        ' On seekable streams, refuses before allocating when fewer than 4 bytes per value remain;
        ' a 100x100x100 grid needs 4,000,000 bytes. On other streams a short read fails inside
        ' ReadSingle.
        If inputStream.CanSeek AndAlso cellCount * 4L > inputStream.Length - inputStream.Position Then
            Throw New EndOfStreamException()
        End If
        pData = New Single(0 To pURes * pVRes * pWRes - 1) {}
        For arraySize = 0 To pURes * pVRes * pWRes - 1
            pData(arraySize) = bw.ReadSingle()
        Next

        ' Visibility, the color scale end and the mask layout flag follow the values.
        Visible = bw.ReadBoolean()
        pWhiteValue = bw.ReadSingle()
        hasBooleanGrid = bw.ReadBoolean()

        ' Version 2: boolean grid
        If currentVersion >= 2 AndAlso bw.ReadBoolean() Then
            If hasBooleanGrid Then
                ' Byte-per-cell mask of (URes - 1) * (VRes - 1) * (WRes - 1) bytes, matching the
                ' index used by the tetrahedral slice path.
                pBooleanGrid = bw.ReadBytes((pURes - 1) * (pVRes - 1) * (pWRes - 1))
            Else
                Dim arraySizeU As Integer = pURes - 1

                ' Number of bits per row, aligned on a byte boundary
                If arraySizeU Mod 8 <> 0 Then
                    arraySizeU += 8 - arraySizeU Mod 8
                End If

                ' Bit-per-cell mask with each row of URes - 1 cells padded to whole bytes; URes 11
                ' gives 2 bytes per row.
                pBooleanGrid = bw.ReadBytes((arraySizeU \ 8) * (pVRes - 1) * (pWRes - 1))
            End If
        End If

        ' Version 4: units
        If currentVersion >= 4 AndAlso bw.ReadBoolean() Then
            ' Units follow their presence flag and are read by UnitConverter directly from the
            ' underlying stream.
            pUnits = UnitConverter.ReadUnitConverterFromStream(inputStream)
        End If

        ' Version 5: ID
        If currentVersion >= 5 Then
            ' Length-prefixed string; older data leaves pID unset.
            pID = bw.ReadString()
        End If
    End Sub

    ''' <summary>
    ''' Writes the layout that ReadFromStream expects: version 4 for releases before Aegis_2023_2 and
    ''' version 5 from then on. Only version 5 carries the ID.
    ''' </summary>
    Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Write common entity properties
        Dim bw = New BinaryWriter(outputStream)

        ' Both versions written here are at least 4, so the reader expects the mask and units
        ' presence flags below in either case and never the old extra double.
        If saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2023_2 Then
            bw.Write(4)
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2023_2 Then
            bw.Write(5)
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If

        UUBase.Common.Serialization.BinaryWriterExtensions.Write(bw, pOrigin)

        UUBase.Common.Serialization.BinaryWriterExtensions.Write(bw, pU)
        UUBase.Common.Serialization.BinaryWriterExtensions.Write(bw, pV)
        UUBase.Common.Serialization.BinaryWriterExtensions.Write(bw, pW)

        bw.Write(pURes)
        bw.Write(pVRes)
        bw.Write(pWRes)

        ' Values in storage order, the count taken from the dimensions; pData must hold at least
        ' that many.
        For arraySize = 0 To pURes * pVRes * pWRes - 1
            bw.Write(pData(arraySize))
        Next

        bw.Write(Visible)
        bw.Write(pWhiteValue)
        ' Must precede the mask so the reader knows which layout, and so how many bytes, to read.
        bw.Write(hasBooleanGrid)

        ' Boolean grid
        bw.Write(pBooleanGrid IsNot Nothing)
        If pBooleanGrid IsNot Nothing Then
            ' Written without a length; the reader computes the size from the dimensions and
            ' hasBooleanGrid, so the array length must match that layout.
            bw.Write(pBooleanGrid)
        End If

        ' Units
        bw.Write(pUnits IsNot Nothing)
        If pUnits IsNot Nothing Then
            ' Passes the same release version on so the units are written in a matching format.
            pUnits.WriteToStream(outputStream, saveAsReleaseVersion)
        End If

        ' ID
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2023_2 Then
            ' Nothing is written as an empty string, so reading back gives an empty ID rather than
            ' Nothing.
            bw.Write(If(pID, String.Empty))
        End If

        ' Flushed but not disposed, so the caller's stream stays open for further writes.
        bw.Flush()
    End Sub
#End Region

End Class
