' Turns the drawing produced by a derived class into an Eyeshot block and a single block reference
' that a viewport can show. Derived classes implement drawEntity and drawSliced, and those call
' the protected Draw helpers. The helpers append to _entities, which is set only while
' devDeptEntity or ApplySection is building a block. devDeptEntity builds the full block once and
' then returns the cached reference. ApplySection rebuilds a sliced block for the viewport's
' working plane on every call and shows it in place of the full reference; unSection swaps the
' full reference back. Visibility is pushed to both references, and visibility and invalidation
' changes are reported through PropertyChanged.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports UUBase.Common.Math.Geometry
Imports Quads
Imports System.ComponentModel

Namespace UU_CAD
''' <summary>
''' Derived classes supply the geometry only, in drawEntity and drawSliced; block naming, centering,
''' viewport registration and disposal are all handled here.
''' </summary>
Public MustInherit Class CADEntity
    Implements ILocalCADEntity, INotifyPropertyChanged

    '=========================================================================================================================================================================================

    Private _entities As Block
    ''' <summary>
    ''' Holds the finished full block after devDeptEntity has built it, while _entities holds only
    ''' the block currently being drawn into.
    ''' </summary>
    Private _Entities2 As Block
    ''' <summary>
    ''' Holds the sliced block definition, which is replaced on each ApplySection call.
    ''' </summary>
    Private _EntitiesSliced As Block
    Private _blockRef As devDept.Eyeshot.Entities.BlockReference
    Private _blockRefSliced As devDept.Eyeshot.Entities.BlockReference

    ''' <summary>
    ''' The key under which the full block is registered in viewport.Blocks; the block reference
    ''' locates its block through this name.
    ''' </summary>
    Private _blockName As String
    Private _blockNameSliced As String

    ''' <summary>
    ''' Shared by all instances, so each block name in the process is distinct: the first full block
    ''' is "CADEntity-0", the next "CADEntity-1", and so on.
    ''' </summary>
    Private Shared _uniqueBlockNameDeterminator As Integer
    Private Shared _uniqueBlockNameDeterminatorSliced As Integer

    ''' <summary>
    ''' Set by devDeptEntity, ApplySection and unSection; DrawBarHighlighted, DrawFastMesh, DrawMesh
    ''' and DrawPath read it while drawing, so it must be assigned before drawing starts.
    ''' </summary>
    Private _viewport As CADViewportWithOverlay

    ''' <summary>
    ''' Starts False, so newly built references are hidden until Visible is set to True.
    ''' </summary>
    Private _visible As Boolean
    Private _invalidated As Boolean

    Public Const VISIBLE_PROPERTY_IDENTIFIER As String = "Visible"
    Public Const INVALIDATED_PROPERTY_IDENTIFIER As String = "Invalidated"

    '=========================================================================================================================================================================================

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Called while _entities holds a fresh, empty block; implementations should add geometry only
    ''' through the protected Draw helpers.
    ''' </summary>
    Protected MustOverride Sub drawEntity()
    ''' <summary>
    ''' Receives a plane through the viewport working plane's origin, with its Z axis as the normal.
    ''' </summary>
    Protected MustOverride Sub drawSliced(plane As Plane3)

    '=========================================================================================================================================================================================

    Public Property Invalidated As Boolean
        Get
            Return _invalidated
        End Get
        Set(value As Boolean)
            ' Raises the event only on a real change, so assigning the same value twice does not
            ' notify twice.
            If _invalidated <> value Then
                _invalidated = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(INVALIDATED_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public ReadOnly Property BlockReference As devDept.Eyeshot.Entities.BlockReference
        Get
            Return _blockRef
        End Get
    End Property

    Friend Function devDeptEntity(viewport As CADViewportWithOverlay) As Entity Implements ILocalCADEntity.devDeptEntity

        ' Stored before drawing because some Draw helpers look up or add materials on this
        ' viewport.
        _viewport = viewport

        If _blockRef Is Nothing Then
            _blockName = uniqueName()
            _entities = New Block(_blockName)
            drawEntity()

            ' Moves the finished block out of _entities, so Draw helpers can only add geometry
            ' while a build is in progress.
            _Entities2 = _entities
            _entities = Nothing
            viewport.Blocks.Add(_Entities2)
            ' Starts with an identity transform, so before centering the reference shows the block
            ' at its own coordinates.
            _blockRef = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Transformation(1), _blockName)
            _blockRef.Visible = _visible
            _blockRef.Selectable = False

            ' Added only for the centering step below and removed again afterwards; the caller
            ' decides where the returned entity goes.
            viewport.Entities.Add(_blockRef)

            ' Centers the block on the origin so rotation commands don't move the block
            Dim center As Point3D = (_blockRef.BoxMin + _blockRef.BoxMax) / 2.0
            ' Example: if the box spans x 10 to 30, the center is 20, so the children shift to -10
            ' to 10 and the reference moves by +20. The drawing stays where it was, but its local
            ' origin is now its center.
            For Each entity As Entity In _Entities2.Entities
                entity.Translate(-center.X, -center.Y, -center.Z)
            Next entity
            _blockRef.Translate(center.X, center.Y, center.Z)

            viewport.Entities.Remove(_blockRef)
        End If

        ' Later calls skip the build and return the cached reference, even when a different
        ' viewport is passed, but _viewport still takes the new value.
        devDeptEntity = _blockRef
    End Function

    Private Function uniqueName() As String
        ' The counter increases after the name is formatted, so names begin at suffix 0.
        Dim name As String = String.Format("CADEntity-{0}", _uniqueBlockNameDeterminator.ToString())
        _uniqueBlockNameDeterminator += 1
        Return name
    End Function

    Private Function uniqueNameSliced() As String
        Dim name As String = String.Format("CADEntity-Sliced-{0}", _uniqueBlockNameDeterminatorSliced.ToString())
        _uniqueBlockNameDeterminatorSliced += 1
        Return name
    End Function

    ''' <summary>
    ''' Removes the sliced state first and then the full block. _blockRef is cleared, so a later
    ''' devDeptEntity call redraws under a new name.
    ''' </summary>
    Friend Sub disposeDevDeptEntity(viewport As CADViewportWithOverlay) Implements ILocalCADEntity.disposeDevDeptEntity
        disposeSliced(viewport)

        If _blockName IsNot Nothing Then
            viewport.Blocks.Remove(_blockName)
        End If

        If _Entities2 IsNot Nothing Then
            ' Empties the block's entity list before disposing the block itself.
            _Entities2.Entities.Clear()
            _Entities2.Dispose()
        End If

        If _blockRef IsNot Nothing Then
            _blockRef.Dispose()
            _blockRef = Nothing
        End If

        _viewport = Nothing

        _entities = Nothing
        _Entities2 = Nothing
    End Sub

    ''' <summary>
    ''' Removes the sliced block definition from the viewport and disposes the sliced block and its
    ''' reference.
    ''' </summary>
    Private Sub disposeSliced(viewport As CADViewportWithOverlay)
        ' Each step is guarded, so this can run when no section was ever applied. The name and
        ' block fields are left as they are.
        If _blockNameSliced IsNot Nothing Then
            viewport.Blocks.Remove(_blockNameSliced)
        End If
        If _EntitiesSliced IsNot Nothing Then
            _EntitiesSliced.Entities.Clear()
            _EntitiesSliced.Dispose()
        End If
        If _blockRefSliced IsNot Nothing Then
            _blockRefSliced.Dispose()
            _blockRefSliced = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Updates both references even when one is not currently in the viewport, so whichever one is
    ''' shown later has the current visibility.
    ''' </summary>
    Public Overridable Property Visible As Boolean Implements ICADEntity.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If value <> _visible Then
                _visible = value

                If _blockRef IsNot Nothing Then
                    _blockRef.Visible = value
                End If

                If _blockRefSliced IsNot Nothing Then
                    _blockRefSliced.Visible = value
                End If

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(VISIBLE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    '=========================================================================================================================================================================================

    Protected Sub DrawPoint(point As Point3, color As Color)
        ' Points are drawn with a size of 2.0.
        Dim point2 As New devDept.Eyeshot.Entities.Point(New Point3D(point.toDoubles), 2.0F)

        With point2
            ' Using byEntity makes the color set here take effect instead of an inherited color.
            .ColorMethod = colorMethodType.byEntity
            .Color = color
        End With

        _entities.Entities.Add(point2)
    End Sub

    Protected Sub DrawLineSegment(p1 As Point3, p2 As Point3, weight As Single, color As Color)

        Dim line As devDept.Eyeshot.Entities.Line = New devDept.Eyeshot.Entities.Line(convert(p1), convert(p2))

        With line
            .Color = color
            .LineWeight = weight
            .ColorMethod = colorMethodType.byEntity
        End With

        _entities.Entities.Add(line)
    End Sub

    Protected Sub DrawPolyline(polyline As Polyline, weight As Single, color As Color)
        ' Each segment becomes its own Line, so a polyline of n segments adds n separate entities
        ' to the block.
        For Each segment As LineSegment In polyline.Segments
            Dim line As New devDept.Eyeshot.Entities.Line(convert(segment.Point), convert(segment.SecondPoint))
            With line
                .Color = color
                .LineWeight = weight
                .ColorMethod = colorMethodType.byEntity
            End With
            _entities.Entities.Add(line)
        Next
    End Sub

    Protected Sub DrawHole(hole As UUBase.Common.Core.Hole, color As Color)
        For Each segment As LineSegment In hole.Polyline.Segments
            Dim line As New devDept.Eyeshot.Entities.Line(convert(segment.Point), convert(segment.SecondPoint))
            With line
                .Color = color
                ' Holes always use a fixed line weight of 1.5, whatever is passed elsewhere.
                .LineWeight = 1.5F
                .ColorMethod = colorMethodType.byEntity
            End With
            _entities.Entities.Add(line)
        Next
    End Sub

    Protected Sub DrawBar(p1 As Point3, p2 As Point3, radius As Double, color As Color)

        Dim bar As devDept.Eyeshot.Entities.Bar = New devDept.Eyeshot.Entities.Bar(convert(p1), convert(p2), radius, 10)

        With bar
            .ColorMethod = colorMethodType.byEntity
            .Color = color
        End With


        _entities.Entities.Add(bar)

    End Sub

    Protected Sub DrawBarHighlighted(p1 As Point3, p2 As Point3, radius As Double, color As Color)

        Dim materialName As String
        Dim bar As New devDept.Eyeshot.Entities.Bar(convert(p1), convert(p2), radius, 10)

        With bar
            .ColorMethod = colorMethodType.byEntity
            .Color = color
        End With

        ' There is one material per color string, shared by all highlighted bars of that color in
        ' the viewport; it is created only the first time the color is seen.
        materialName = String.Format("bar-highlighted-{0}", color.ToString)
        bar.MaterialName = materialName

        If Not _viewport.Materials.Contains(materialName) Then
            _viewport.Materials.Add(New Material(String.Format("bar-highlighted-{0}", color.ToString), color, color, Color.White, 0.9F))
        End If

        _entities.Entities.Add(bar)

    End Sub

    Protected Sub DrawMesh(mesh As CADMesh)

        ' Delegates the conversion to the mesh's own devDeptEntity, passing the same viewport.
        Dim entity As Entity = mesh.devDeptEntity(_viewport)
        _entities.Entities.Add(entity)
    End Sub


    Protected Sub DrawFastMesh(mesh As UUBase.Common.Math.Geometry.Mesh, col As Color)
        ' The short form uses the fill color for edges, draws no edges and applies an ambient
        ' material.
        DrawFastMesh(mesh, col, col, False, True)
    End Sub


    Protected Sub DrawFastMesh(mesh As UUBase.Common.Math.Geometry.Mesh, col As Color, edgeColor As Color, edges As Boolean, ambient As Boolean)

        Dim fastMesh As ColoredMesh
        Dim ambientMaterial As Material
        Dim materialString As String

        fastMesh = New ColoredMesh
        ' Normals are averaged by angle, with SmoothingAngle set below to pi/3, which is 60
        ' degrees.
        fastMesh.NormalAveragingMode = devDept.Geometry.Entities.GMesh.normalAveragingType.AveragedByAngle

        Dim points As New List(Of Point3D)
        For Each p In mesh.points
            points.Add(New Point3D(p.toDoubles))
        Next
        Dim triangles As New List(Of SmoothTriangle)
        For Each triangle In mesh.triangleIndices
            triangles.Add(New SmoothTriangle(triangle.P1, triangle.P2, triangle.P3))
        Next

        fastMesh.Vertices = points.ToArray
        fastMesh.Triangles = triangles.ToArray

        fastMesh.ColorMethod = colorMethodType.byEntity
        fastMesh.Color = col
        fastMesh.Visible = True
        fastMesh.SmoothingAngle = Math.PI / 3

        fastMesh.EdgeStyle = If(edges, devDept.Geometry.Entities.GMesh.edgeStyleType.Sharp, devDept.Geometry.Entities.GMesh.edgeStyleType.None)

        If ambient Then

            ' Named by color so that meshes of the same color share one material and do not add
            ' duplicates.
            materialString = String.Format("fast-mesh-{0}", col.ToString)

            If Not _viewport.Materials.Contains(materialString) Then
                ' The ambient channel is each component halved by integer division, so
                ' (200,100,51) becomes (100,50,25); the diffuse channel is the full color and the
                ' specular channel is white.
                ambientMaterial = New Material(materialString, Color.FromArgb(255, col.R \ 2, col.G \ 2, col.B \ 2), col, Color.White, 0.9F)
                _viewport.Materials.Add(ambientMaterial)
            End If

            fastMesh.MaterialName = materialString

        End If

        fastMesh.SetMeshColor(edgeColor)
        _entities.Entities.Add(fastMesh)

    End Sub

    Protected Sub DrawPath(path As CADLinearPath)

        Dim entity As Entity = path.devDeptEntity(_viewport)
        _entities.Entities.Add(entity)

    End Sub

    Protected Enum TextAlignment
        Center
        BottomLeft
        BottomRight
    End Enum

    Protected Sub DrawText(text As String, plane As CoordinatePlane3, color As Color, height As Double)
        DrawText(text, plane, color, height, TextAlignment.Center)
    End Sub

    Protected Sub DrawText(text As String, plane As CoordinatePlane3, color As Color, height As Double, alignment As TextAlignment)
        Dim devDeptText As devDept.Eyeshot.Entities.Text

        ' Starts at MiddleCenter, so any alignment value not matched below falls back to centered
        ' text.
        Dim style As devDept.Eyeshot.Entities.Text.alignmentType = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter

        Select Case alignment
            Case TextAlignment.Center
                style = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter
            Case TextAlignment.BottomLeft
                style = devDept.Eyeshot.Entities.Text.alignmentType.BaselineLeft
            Case TextAlignment.BottomRight
                style = devDept.Eyeshot.Entities.Text.alignmentType.BaselineRight
        End Select

        devDeptText = New devDept.Eyeshot.Entities.Text(convert(plane), text, height, style)

        With devDeptText
            .Color = color
            .ColorMethod = colorMethodType.byEntity
        End With

        _entities.Entities.Add(devDeptText)
    End Sub

    Protected Sub drawCircle(plane As CoordinatePlane3, radius As Double, weight As Single, color As Color)
        Dim circle As devDept.Eyeshot.Entities.Circle

        circle = New devDept.Eyeshot.Entities.Circle(convert(plane), radius)

        With circle
            .Color = color
            .ColorMethod = colorMethodType.byEntity
            .LineWeightMethod = colorMethodType.byEntity
            .LineWeight = weight
        End With

        _entities.Entities.Add(circle)
    End Sub

    Protected Sub drawDimension(plane As CoordinatePlane3, p1 As Point3, p2 As Point3, height As Double)

        ' The point is nudged a tiny fraction from p2 toward p1 and lifted by height along the
        ' plane's v axis. With p1 (0,0,0), p2 (10,0,0), v (0,1,0) and height 2, it lands at
        ' (9.9999, 2, 0).
        Dim textPoint As Point3 = p2 + 0.00001 * (p1 - p2) + height * plane.vVector
        Dim [dim] As LinearDim = New LinearDim(convert(plane), convert(p1), convert(p2), convert(textPoint), 2 * height)
        ' Clears the label, so only the dimension lines and arrows are drawn.
        [dim].TextString = String.Empty
        _entities.Entities.Add([dim])

    End Sub

    Private Function convert(point As Point3) As Point3D
        Return New Point3D(point.toDoubles)
    End Function

    Private Function convert(vector As Vector3) As Vector3D
        Return New Vector3D(vector.toDoubles)
    End Function

    ''' <summary>
    ''' Builds the Eyeshot plane from the origin and the u and v axes; its normal follows from those
    ''' two axes.
    ''' </summary>
    Private Function convert(plane As CoordinatePlane3) As devDept.Geometry.Plane
        Return New devDept.Geometry.Plane(convert(plane.origin), convert(plane.uVector), convert(plane.vVector))
    End Function

    ''' <summary>
    ''' Rebuilds the sliced block on every call, so a moved working plane is reflected each time
    ''' this runs.
    ''' </summary>
    Friend Sub ApplySection(viewport As CADViewportWithOverlay)
        Me._viewport = viewport
        Dim sectionPlane As Plane3
        Dim plane As devDept.Geometry.Plane = viewport.workingPlane
        ' The section plane passes through the working plane's origin, with AxisZ as its normal.
        sectionPlane = New Plane3(New Point3(plane.Origin.ToArray), New Vector3(plane.AxisZ.ToArray))

        If _blockRef IsNot Nothing Then
            ' Hides the full drawing while the section is shown; unSection adds it back.
            viewport.Entities.Remove(_blockRef)
        End If

        If _blockRefSliced IsNot Nothing AndAlso viewport.Entities.Contains(_blockRefSliced) Then
            viewport.Entities.Remove(_blockRefSliced)
        End If

        ' The old sliced block is removed and disposed before a new one is built under a fresh
        ' name.
        disposeSliced(viewport)

        _blockNameSliced = uniqueNameSliced()
        ' Points the Draw helpers at a new block for drawSliced to fill.
        _entities = New Block(_blockNameSliced)
        drawSliced(sectionPlane)

        Me._EntitiesSliced = _entities
        Me._entities = Nothing

        viewport.Blocks.Add(Me._EntitiesSliced)
        _blockRefSliced = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Transformation(1), _blockNameSliced)
        _blockRefSliced.Visible = _visible
        _blockRefSliced.Selectable = False

        viewport.Entities.Add(_blockRefSliced)

        ' Centers the block on the origin so rotation commands don't move the block
        Dim center As Point3D = (_blockRefSliced.BoxMin + _blockRefSliced.BoxMax) / 2.0
        For Each entity As Entity In Me._EntitiesSliced.Entities
            entity.Translate(-center.X, -center.Y, -center.Z)
        Next entity
        _blockRefSliced.Translate(center.X, center.Y, center.Z)

        ' Regenerates the viewport entities so the swap shows without waiting for another change.
        viewport.Entities.Regen(Nothing)

    End Sub

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Expects devDeptEntity to have built _blockRef already, since that reference is added back
    ''' unconditionally.
    ''' </summary>
    Public Sub unSection(viewport As CADViewportWithOverlay)
        _viewport = viewport

        If _blockRefSliced IsNot Nothing Then
            ' Only the reference and its definition leave the viewport here; the next ApplySection
            ' or disposeDevDeptEntity call disposes the sliced objects.
            viewport.Entities.Remove(_blockRefSliced)
        End If

        If _blockNameSliced IsNot Nothing Then
            viewport.Blocks.Remove(_blockNameSliced)
        End If

        ' Puts the full reference back, because ApplySection removed it when the section was
        ' shown.
        viewport.Entities.Add(_blockRef)

        viewport.Entities.Regen(Nothing)

    End Sub

End Class
End Namespace
