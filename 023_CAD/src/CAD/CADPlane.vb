' Wraps a Plane3 with a finite, rotatable viewing rectangle, and keeps a CADMesh quad built from
' that rectangle's four corners as the plane's drawable form. Assigning ViewingRectangle, or
' calling Load, rebuilds the quad through CreateViewingQuad, which copies the current color,
' visibility and selection onto the new mesh. After that, the Selected, Visible and Color setters
' push their changes onto the existing quad. The Eyeshot entity calls pass through to that quad,
' and property changes are announced through PropertyChanged.
Imports devDept.Eyeshot.Entities
Imports System.ComponentModel
Imports System.Drawing
Imports UUBase
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Geometry.Plane3Extensions
Imports UUBase.Common.Math.Geometry.Point3Extensions
Imports UUBase.Serialization
Imports System.Runtime.CompilerServices
Imports UU_CAD.Serialization

Namespace UU_CAD
Partial Public Class CADPlane
    Implements ILocalCADEntity, INotifyPropertyChanged

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly while no quad exists yet, so no PropertyChanged fires. _plane,
    ''' _color and _visible must be set before the corners are passed on, because the rectangle is
    ''' built on _plane and the new quad copies _color and _visible.
    ''' </summary>
    Public Sub New(plane As Plane3, color As Color, visible As Boolean, width As Double, height As Double, midpoint As Point3, rotation As Double)
        _plane = plane
        _color = color
        _visible = visible
        ' The viewing rectangle's corners, its sides turned by rotation about the plane's normal.
        Dim frame As New CoordinatePlane3(plane)
        Dim w = (width / 2) * frame.normal.Rotate(rotation, frame.uVector)
        Dim h = (height / 2) * frame.normal.Rotate(rotation, frame.vVector)
        ' Corners run in order around the midpoint. With width 4 and height 2, w and h are the
        ' turned side vectors scaled by 2 and 1, giving the corner offsets -w-h, +w-h, +w+h and
        ' -w+h.
        CreateViewingQuadFromPoints(midpoint - w - h, midpoint + w - h, midpoint + w + h, midpoint - w + h)
    End Sub

    ''' <summary>
    ''' Copies another plane's state into this one. The Plane3 is rebuilt from the other plane's
    ''' normal and d, while the RotatedRectangle object itself is shared.
    ''' </summary>
    Protected Sub Load(cad_plane As CADPlane)
        _plane = New UUBase.Common.Math.Geometry.Plane3(cad_plane.Plane.normal, cad_plane.Plane.d)
        ViewingRectangle = cad_plane.ViewingRectangle
        _color = cad_plane.Color
        Selected = cad_plane.Selected
        Visible = cad_plane.Visible
        ' The quad was first built when ViewingRectangle was assigned, before _color was copied,
        ' and that setter skips when it already holds the same rectangle. This rebuild makes the
        ' quad use the copied color.
        CreateViewingQuad()
    End Sub

#Region " Members "

    Private _plane As Plane3
    Public ReadOnly Property Plane As Plane3
        Get
            Return _plane
        End Get
    End Property

    Public Const PI_PLANE As String = "Plane"

    Private _selected As Boolean
    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            If _selected <> value Then
                _selected = value

                If Not ViewingQuad Is Nothing Then
                    ViewingQuad.brightness = If(_selected, Intensity.bright, Intensity.normal)
                End If

                OnPropertyChanged(PI_SELECTED)
            End If
        End Set
    End Property
    Public Const PI_SELECTED As String = "Selected"

    Private _visible As Boolean
    Public Property Visible As Boolean Implements ICADEntity.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            ' The quad is updated on every assignment, while SetProperty raises PropertyChanged
            ' only when the value actually changes.
            If Not ViewingQuad Is Nothing Then
                ViewingQuad.Visible = value
            End If

            Me.SetProperty(_visible, value, PI_VISIBLE)
        End Set
    End Property
    Public Const PI_VISIBLE As String = "Visible"

    Protected _color As Color
    Public Property Color As Color
        Get
            Return _color
        End Get
        Set(value As Color)
            If _color <> value Then
                _color = value

                If Not ViewingQuad Is Nothing Then
                    ViewingQuad.Color = _color
                End If

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_COLOR))
            End If
        End Set
    End Property
    Public Const PI_COLOR As String = "Color"

    Private _viewing_rectangle As RotatedRectangle
    Public Property ViewingRectangle As RotatedRectangle
        Get
            Return _viewing_rectangle
        End Get
        Set(value As RotatedRectangle)
            ' The comparison is by reference, so only a different RotatedRectangle object triggers
            ' a rebuild.
            If _viewing_rectangle IsNot value Then
                _viewing_rectangle = value

                CreateViewingQuad()
            End If
        End Set
    End Property
    Public Const PI_VIEWING_RECTANGLE As String = "ViewingRectangle"

    Public ReadOnly Property Equation As String
        Get
            Return Plane.GetGeneralFormEquation(3, False)
        End Get
    End Property

    Private _viewing_quad As CADMesh
    Public ReadOnly Property ViewingQuad As CADMesh
        Get
            Return _viewing_quad
        End Get
    End Property
    Public Const PI_VIEWING_QUAD As String = "ViewingQuad"

    Public ReadOnly Property BlockReference As devDept.Eyeshot.Entities.BlockReference
        Get
            Return ViewingQuad?.BlockReference
        End Get
    End Property
#End Region

    Protected Sub CreateViewingQuadFromPoints(point1 As Point3, point2 As Point3)
        Me.ViewingRectangle = New RotatedRectangle(_plane, point1, point2)
    End Sub

    Protected Sub CreateViewingQuadFromPoints(p1 As Point3, p2 As Point3, p3 As Point3, p4 As Point3)
        Me.ViewingRectangle = New RotatedRectangle(_plane, p1, p2, p3, p4)
    End Sub

    ''' <summary>
    ''' Builds a fresh CADMesh each time rather than reshaping the old one. A rectangle that yields
    ''' other than four corners leaves the current quad in place.
    ''' </summary>
    Private Sub CreateViewingQuad()
        If Not Me.ViewingRectangle Is Nothing Then
            Dim points As List(Of Point3) = Me.ViewingRectangle.GetCornerPoints()

            If points.Count = 4 AndAlso (Not _viewing_quad Is Nothing OrElse Not Me.ViewingRectangle Is Nothing) Then
                _viewing_quad = CADMesh.createConcaveSuface(points, _color)
                _viewing_quad.Visible = _visible
                _viewing_quad.brightness = If(_selected, Intensity.bright, Intensity.normal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Goes through the Color setter so the quad and PropertyChanged follow. For example, opaque
    ''' red (255,255,0,0) becomes (72,255,0,0), about 28% opaque, and returns to alpha 255 with
    ''' False, keeping the RGB values.
    ''' </summary>
    Public Sub SetPlaneTransparency(transparency As Boolean)
        If transparency Then
            Me.Color = Color.FromArgb(72, Me.Color)
        Else
            Me.Color = Color.FromArgb(255, Me.Color)    ' meaning plane fully opaque
        End If
    End Sub

    Public Sub disposeDevDeptEntity(viewport As CADViewportWithOverlay) Implements ILocalCADEntity.disposeDevDeptEntity
        If Not ViewingQuad Is Nothing Then
            ViewingQuad.disposeDevDeptEntity(viewport)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing while no quad has been built.
    ''' </summary>
    Public Function devDeptEntity(viewport As CADViewportWithOverlay) As devDept.Eyeshot.Entities.Entity Implements ILocalCADEntity.devDeptEntity
        Return ViewingQuad?.devDeptEntity(viewport)
    End Function

#Region " Public Events "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Compares with Object.Equals, so value types compare by value. Returns True only when the
    ''' stored value was replaced and the event raised.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If

        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
End Class
End Namespace
