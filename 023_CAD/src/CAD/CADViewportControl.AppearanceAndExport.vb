' Wraps an Eyeshot viewport in a WinForms user control that builds meshes, relays viewport
' appearance settings and writes STL or OBJ files. The extrude and marchingCubes methods each turn
' input geometry into a CADMesh, and the export overload that takes a list works by toggling
' entity selection around the flag-based overload. Appearance properties pass straight through to
' the viewport or hint window, and most of them raise PropertyChanged only when the value really
' changes. Option Compare Text makes every string comparison here case-insensitive, and the export
' extension check relies on that.
Option Compare Text

Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Triangulation
Imports devDept.Geometry.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units


Namespace UU_CAD
Partial Public Class CADViewportControl
    Inherits System.Windows.Forms.UserControl
    Implements IBaseOrTargetUnit, System.ComponentModel.INotifyPropertyChanged


    ''' <summary>
    ''' Raised by the property setters with the property's own name, so bindings refresh only the
    ''' member that changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Partial Friend NotInheritable Class MarchingCubesInput
    End Class

#Region "Project Specific"


    ''' <summary>
    ''' Sweeps the shape profile along the path in a local frame and maps the resulting mesh back to
    ''' world space. Either argument being Nothing yields Nothing rather than an exception.
    ''' </summary>
    Public Function extrude(path As PiecewiseLinearPath3, shape As PiecewiseLinearPath3) As CADMesh

        If path Is Nothing Then
            Return Nothing
        ElseIf shape Is Nothing Then
            Return Nothing
        End If
        ' The first segment must be a Line or the cast throws. Its direction crossed with Up gives
        ' a horizontal axis, so a vertical first segment leaves no usable axis.
        Dim vec = CType(path.getSegmentAt(0), UUBase.Common.Math.Geometry.Line).Direction.norm().crossProduct(Vector3.Up)
        ' The local plane starts at the path's first point and spans the horizontal axis and world
        ' Up, so the sweep happens in that plane's XZ frame.
        Dim xzPlane = New CoordinatePlane3(path.points(0), vec, Vector3.Up)
        path = path.transform(xzPlane.getXZTransform())

        Dim linearPathPoints = New List(Of Point3D)
        ' Distinct drops every repeated point, not only neighbouring ones, so a path that returns
        ' to its start loses its closing point.
        For Each point In path.points.Distinct()
            linearPathPoints.Add(New Point3D(point.toDoubles()))
        Next
        Dim pathLinearPath = New LinearPath(linearPathPoints)
        ' The shape goes through the same transform as the path, so both end up in one frame
        ' before the Region is built.
        shape = shape.transform(xzPlane.getXZTransform())

        linearPathPoints = New List(Of Point3D)

        ' Shape points are kept as given, including any closing duplicate, since the Region needs
        ' the outline as drawn.
        For Each point In shape.points
            linearPathPoints.Add(New Point3D(point.toDoubles()))
        Next
        Dim shapeLinearPath = New LinearPath(linearPathPoints)

        ' Uses 0.1 as the sweep tolerance with the DCM method, and the inverse XZ transform
        ' returns the mesh to the path's original position.
        Return New CADMesh(New Region(shapeLinearPath).SweepAsMesh(pathLinearPath, 0.1, sweepMethodType.DCM), Color.Black).transform(xzPlane.getInverseXZTransform())

    End Function

#End Region

#Region "MeasureFunction"
    ''' <summary>
    ''' Escape ends a measurement and repaints so the measure overlay goes away. The event is then
    ''' passed on to the control's own KeyUp subscribers.
    ''' </summary>
    Private Sub HandleKeyUp(sender As Object, e As KeyEventArgs) Handles CADViewport.KeyUp
        If Measuring Then
            If e.KeyCode = Keys.Escape Then
                Me.Measuring = False
                CADViewport.Refresh()
            End If
        End If
        MyBase.OnKeyUp(e)
    End Sub

    Private Sub HandleMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles CADViewport.MouseDown
        ' Records whether the latest press was the right button. Any other button resets the flag
        ' to False.
        _rightButtonDown = (e.Button = MouseButtons.Right)
    End Sub

    Private Sub HandleMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles CADViewport.MouseUp
        ' Releasing the right button cancels an active measurement.
        If e.Button = MouseButtons.Right Then
            If Measuring Then Measuring = False
        End If
    End Sub



#End Region


#Region "不应该有的属性"
    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return CADViewport.BaseUnits
        End Get
        Set(value As Boolean)
            ' Returning early when nothing changed stops PropertyChanged from firing, and avoids
            ' loops with two-way bindings.
            If CADViewport.BaseUnits = value Then Exit Property
            CADViewport.BaseUnits = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DisplayBaseUnits)))
        End Set
    End Property

#End Region

#Region "Appearance"
    Public Property ViewportTextOutlineColor As Color
        Get
            Return CADViewport.ViewportTextOutlineColor
        End Get
        Set(value As Color)
            If CADViewport.ViewportTextOutlineColor = value Then Exit Property
            CADViewport.ViewportTextOutlineColor = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ViewportTextOutlineColor)))
        End Set
    End Property
    Public Property ViewportTextInsideColor As Color
        Get
            Return CADViewport.ViewportTextInsideColor
        End Get
        Set(value As Color)
            If CADViewport.ViewportTextInsideColor = value Then Exit Property
            CADViewport.ViewportTextInsideColor = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ViewportTextInsideColor)))
        End Set
    End Property
    Public Property ViewportTextOutlineThickness As Single
        Get
            Return CADViewport.ViewportTextOutlineThickness
        End Get
        Set(value As Single)
            If CADViewport.ViewportTextOutlineThickness = value Then Exit Property
            CADViewport.ViewportTextOutlineThickness = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ViewportTextOutlineThickness)))
        End Set
    End Property
    Public Property ViewportTextFont As Font
        Get
            Return CADViewport.Font
        End Get
        Set(value As Font)
            ' Uses reference comparison, so assigning an equal but separate Font instance still
            ' raises PropertyChanged.
            If CADViewport.Font Is value Then Exit Property
            CADViewport.Font = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ViewportTextFont)))
        End Set
    End Property
    Public Property TopColor As Color
        Get
            Return _topColor
        End Get
        Set(value As Color)
            ' The colours live in fields because the background is rebuilt as a whole each time.
            If _topColor = value Then Exit Property
            _topColor = value
            ' Both setters pass the current bottom and top fields, so changing one colour keeps
            ' the other. The middle colour is left empty.
            CADViewport.ActiveViewport.Background = New BackgroundSettings(backgroundStyleType.CubicGradient,
                                                                       _bottomColor,
                                                                       Color.Empty,
                                                                       _topColor,
                                                                       0.3,
                                                                       Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(TopColor)))
        End Set
    End Property
    Public Property BottomColor As Color
        Get
            Return _bottomColor
        End Get
        Set(value As Color)
            If _bottomColor = value Then Exit Property
            _bottomColor = value
            CADViewport.ActiveViewport.Background = New BackgroundSettings(backgroundStyleType.CubicGradient,
                                                                       _bottomColor,
                                                                       Color.Empty,
                                                                       _topColor,
                                                                       0.3,
                                                                       Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(BottomColor)))
        End Set
    End Property

    Public Property HintWindowBackgroundColor As Color
        Get
            Return HintWindow.BackgroundColor
        End Get
        Set(value As Color)
            ' Same change check as the other setters, written with Not instead of an early exit.
            If Not (HintWindow.BackgroundColor = value) Then
                HintWindow.BackgroundColor = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HintWindowBackgroundColor)))
            End If
        End Set
    End Property
    Public Property HintWindowTextColor As Color
        Get
            Return HintWindow.TextColor
        End Get
        Set(value As Color)
            If HintWindow.TextColor = value Then Exit Property
            HintWindow.TextColor = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HintWindowTextColor)))
        End Set
    End Property
    ''' <summary>
    ''' 标尺文字显示箭头
    ''' </summary>
    Public Property DrawArrowHead As Boolean
        Get
            Return CADViewport.DrawArrowHead
        End Get
        Set(value As Boolean)
            ' Unlike the other properties, this one has no change check and raises no
            ' PropertyChanged.
            CADViewport.DrawArrowHead = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Run the marching cubes algorithm.
    ''' </summary>
    ''' <param name="isoLevel">Isosurface threshold</param>
    ''' <param name="origin">Transformation origin</param>
    ''' <param name="xRes">Maximum X resolution</param>
    ''' <param name="yRes">Maximum Y resolution</param>
    ''' <param name="zRes">Maximum Z resolution</param>
    ''' <param name="delta">Percentage of the largest edge of the bounding box used as the delta scaling factor</param>
    ''' <param name="array">Array containing the dicom data</param>
    ''' <param name="permuteYZ">Flag to indicate whether to permute the Y and Z axes or not</param>
    Public Function marchingCubes(ByVal isoLevel As Double, ByVal origin As Point3, ByVal xRes As Integer, ByVal yRes As Integer, ByVal zRes As Integer, ByVal delta As Double, ByVal array As Single(), ByVal permuteYZ As Boolean) As CADMesh
        ' Create the marching cubes work unit with the look up tables
        Dim voxelInput As New MarchingCubesInput()
        Dim cubesWorkUnit As MarchingCubes

        ' The voxel sampler gets the X and Y sizes and the flat data array, and marching cubes
        ' reads values through its GetVoxel delegate.
        voxelInput._width = xRes
        voxelInput._height = yRes
        voxelInput._voxelData = array
        ' Each resolution is passed with a step of 1, so the mesh comes out in voxel-index units
        ' until the transform below scales it.
        cubesWorkUnit = New MarchingCubes(voxelInput._width, 1, voxelInput._height, 1, zRes, 1, New ScalarField3D(AddressOf voxelInput.GetVoxel))


        ' Initialize marching cubes
        cubesWorkUnit.IsoLevel = isoLevel

        ' Wrap the marching cubes items into a wait control
        Me.CADViewport.DoWork(cubesWorkUnit)

        ' Get the resulting mesh from the marching cubes
        Dim result As devDept.Eyeshot.Entities.Mesh = cubesWorkUnit.Result

        ' delta works as a uniform scale and origin as a translation. With delta 2 and origin
        ' (10,20,30), voxel point (1,2,3) maps to (12,24,36) when unpermuted. Permuted, it maps to
        ' (12,-6+20,4+30) = (12,14,34), because new Y is -delta·z and new Z is delta·y.
        If permuteYZ Then
            ' Transform to take y to z, and the z to y. This is more suitable for the default CUBE orientation
            ' Translate by the line pair origin. Permute Y and Z
            result.TransformBy(New Transformation(New Double(,) {{delta, 0, 0, origin.x},
                                                                 {0, 0, -delta, origin.y},
                                                                 {0, delta, 0, origin.z},
                                                                 {0, 0, 0, 1}}))
        Else
            ' Traslate by the line pair origin
            result.TransformBy(New Transformation(New Double(,) {{delta, 0, 0, origin.x},
                                                                 {0, delta, 0, origin.y},
                                                                 {0, 0, delta, origin.z},
                                                                 {0, 0, 0, 1}}))
        End If


        ' The result is wrapped as an orange CADMesh. The transform above has already changed the
        ' Eyeshot mesh in place.
        Return New CADMesh(result, Color.Orange)
    End Function

#Region "Error Property"
    ''' <summary>
    ''' The current error message
    ''' </summary>
    Public Property ErrorMessage As String
        Get
            ' A plain backing field: setting it raises no PropertyChanged and does not touch the
            ' viewport.
            Return _errorMessageText
        End Get
        Set(ByVal value As String)
            _errorMessageText = value
        End Set
    End Property
#End Region


#Region "Preview print in C#"
    ''' <summary>
    ''' Preview print in C#
    ''' </summary>
    Public Sub PrintPreview()
        ' Opens the viewport's print preview with a fixed 650 by 900 size.
        CADViewport.PrintPreview(New Size(650, 900), False)
    End Sub
#End Region


#Region "Export 输出stl"

    Private Sub HandleMouseClick(sender As Object, e As MouseEventArgs) Handles CADViewport.MouseClick
        ' Forwards viewport clicks to the control's own MouseClick subscribers.
        MyBase.OnMouseClick(e)
    End Sub

    ''' <summary>
    ''' Exports the Drawing
    ''' </summary>
    ''' <param name="file_name">File Name, ext is STL or OBJ</param>
    ''' <param name="export_selected_meshes">Export select CADMesh</param>
    Public Sub Export(ByVal file_name As String, export_selected_meshes As Boolean)
        Dim ext As String
        ' GetExtension keeps the leading dot, so the checks below include it.
        ext = IO.Path.GetExtension(file_name)
        ' Because of Option Compare Text this matches .obj, .OBJ and so on, and likewise for .stl.
        ' Any other extension writes nothing and reports nothing.
        If ext = ".Obj" Then
            ' The boolean tells the writer whether to export only the selected entities or all of
            ' them.
            Dim writeParams As New WriteParamsWithMaterials(Me.CADViewport, export_selected_meshes, False)
            Dim writer As New WriteOBJ(writeParams, file_name)
            writer.DoWork()
        ElseIf ext = ".stl" Then
            Dim writeParams As New WriteParamsWithMaterials(Me.CADViewport, export_selected_meshes, False)
            Dim writer As New WriteSTL(writeParams, file_name, False)
            writer.DoWork()
        End If
    End Sub

    ''' <summary>
    ''' Exports the Drawing
    ''' </summary>
    ''' <param name="file_name">File Name, ext is STL or OBJ</param>
    ''' <param name="selected_meshes">Select Cade Meshes</param>
    Public Sub Export(ByVal file_name As String, selected_meshes As List(Of CADMesh))
        ' A null or empty list exports nothing, rather than falling back to the whole drawing.
        If selected_meshes Is Nothing OrElse selected_meshes.Count = 0 Then Exit Sub
        For Each sel_mesh In selected_meshes
            ' Selects each listed mesh's viewport entity so the selection-only export picks it up.
            sel_mesh.devDeptEntity(CADViewport).Selected = True
        Next

        ' Calls the flag overload, so the file extension rules above apply here too.
        Export(file_name, True)

        For Each sel_mesh In selected_meshes
            ' Every listed mesh ends up deselected, whatever its selection state was before the
            ' call.
            sel_mesh.devDeptEntity(CADViewport).Selected = False
        Next
    End Sub

#End Region

#End Region


End Class
End Namespace
