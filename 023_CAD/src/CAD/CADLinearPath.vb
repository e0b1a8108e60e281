Imports devDept.Geometry
Imports devDept.Eyeshot
Imports UUBase.Common.Math.Geometry
Imports devDept.Eyeshot.Entities
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports System.IO
Imports Serilog


Namespace UU_CAD
Public Class CADLinearPath
    Inherits PiecewiseLinearPath3
    Implements ILocalCADEntity
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private devDeptLinearPath As LinearPath
    Private _origin As Point3 = New Point3(0.0, 0.0, 0.0)

    Public Sub New(ByVal points As ICollection(Of Point3), ByVal color As Drawing.Color)
        MyBase.New(points)
        _color = color
        ' Display objects are not created here. They are built on the first devDeptEntity call.
        _intensity = Intensity.Normal
    End Sub

    ''' <summary>
    ''' Reads a path written by writeToStream: the path's points, then its colour as A, R, G, B.
    ''' </summary>
    Public Sub New(ByVal inputStream As Stream)
        MyBase.New(inputStream)
        Dim reader = New BinaryReader(inputStream)
        _color = Drawing.Color.FromArgb(reader.ReadByte(), reader.ReadByte(), reader.ReadByte(), reader.ReadByte())
        _intensity = Intensity.Normal
    End Sub

    Protected _intensity As Intensity
    Public Property brightness As Intensity
        Get
            Return _intensity
        End Get
        Set(value As Intensity)
            ' The look is refreshed only on a real change and only once display objects exist.
            If _intensity <> value Then
                _intensity = value
                If devDeptLinearPath IsNot Nothing Then
                    updateDevDeptColor()
                End If
            End If
        End Set
    End Property

    Private _selected As Boolean
    Public Const SELECTED_PROPERTY_IDENTIFIER As String = "Selected"
    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            If _selected <> value Then
                _selected = value
                ' Selecting always sets Bright and deselecting always sets Normal, so any earlier
                ' Dark or Darker level is lost.
                brightness = If(_selected, Intensity.Bright, Intensity.Normal)
                OnPropertyChanged(SELECTED_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Private _color As Drawing.Color
    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"
    Public Property color As Drawing.Color
        Get
            Return _color
        End Get
        Set(value As Drawing.Color)
            _color = value
            ImportedColor = _color
            If devDeptLinearPath IsNot Nothing Then
                devDeptLinearPath.Color = value
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(COLOR_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Private _devDeptBlockRef As devDept.Eyeshot.Entities.BlockReference
    Public ReadOnly Property BlockReference As devDept.Eyeshot.Entities.BlockReference
        Get
            Return _devDeptBlockRef
        End Get
    End Property

    Protected _visible As Boolean = True
    Public Const VISIBLE_PROPERTY_IDENTIFIER As String = "Visible"
    ''' <summary> dev dept view classes use BlockReference.Visible rather than LinearPath.Visible 
    ''' </summary>
    Public Property Visible As Boolean Implements ICADEntity.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If (value <> _visible) Then
                _visible = value
                If devDeptLinearPath IsNot Nothing Then
                    devDeptLinearPath.Visible = _visible
                    'No Regen Required, don't need to regen for visibility
                End If
                If devDeptLinearPath IsNot Nothing Then
                    updateDevDeptColor() 'mostly updates darkness, but _visible affects this as well
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(VISIBLE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property Tag As Object


    'Intensity for shading this LinearPath should be controlled only through the updateDevDeptColor function.
    'This is to ensure both the LinearPath's material and Block's material are set when updating to keep the two objects in-sync
    Private Sub updateDevDeptColor()
        Dim factor As Double
        If devDeptLinearPath Is Nothing Then
            Return
        End If

        ' Visibility is reapplied on every refresh because the Bright case overrides it.
        devDeptLinearPath.Visible = _visible
        Dim i As Intensity = _intensity
        Select Case i
            Case Intensity.Normal
                devDeptLinearPath.Color = _color
                devDeptLinearPath.MaterialName = Nothing
            Case Intensity.Dark
                ' Dark scales each RGB channel to two thirds and keeps alpha, e.g. R=255 becomes
                ' 170 and R=90 becomes 60.
                factor = 2.0 / 3
                devDeptLinearPath.Color = Drawing.Color.FromArgb(_color.A, CInt(factor * _color.R), CInt(factor * _color.G), CInt(factor * _color.B))
                devDeptLinearPath.MaterialName = Nothing
            Case Intensity.Darker
                devDeptLinearPath.Color = Drawing.Color.Black
                devDeptLinearPath.MaterialName = Nothing
            Case Intensity.Bright
                devDeptLinearPath.Visible = True
                ' Bright always shows the path. When hidden, it takes the base colour with alpha 0
                ' and no material, so it draws fully transparent.
                devDeptLinearPath.Color = If(_visible, Drawing.Color.White, Drawing.Color.FromArgb(0, _color.R, _color.G, _color.B))
                devDeptLinearPath.MaterialName = If(_visible, "Selected", Nothing)
        End Select
        ' The reference and every entity in the block are given the path's final colour, material
        ' and visibility, so the viewport shows the same state as the path.
        If _devDeptBlockRef IsNot Nothing Then
            _devDeptBlockRef.ColorMethod = colorMethodType.byLayer
            _devDeptBlockRef.MaterialName = devDeptLinearPath.MaterialName
            _devDeptBlockRef.Visible = devDeptLinearPath.Visible
        End If
        If _devDeptBlock IsNot Nothing Then
            For Each be As Entity In _devDeptBlock.Entities
                be.ColorMethod = colorMethodType.byLayer
                be.Color = devDeptLinearPath.Color
                be.MaterialName = devDeptLinearPath.MaterialName
                be.Visible = devDeptLinearPath.Visible
            Next
        End If

    End Sub

    Private Shared _nextBlockNumber As Int32 'used to ensure block names are unique
    Private _devDeptBlock As Block
    Private _devDeptBlockNumber As String
    Private Sub createDevDeptBlock()
        ' The counter is shared by all instances, so each block gets a distinct name such as
        ' "CADLinearPath-3". The block reference finds its block by this name.
        _nextBlockNumber += 1
        _devDeptBlockNumber = System.String.Format("CADLinearPath-{0}", _nextBlockNumber.ToString())
        _devDeptBlock = New Block(_devDeptBlockNumber)
    End Sub

    '''<returns> returns the BlockReference (for adding to the viewport to be visible)</returns>
    Friend Function devDeptEntity(ByVal viewport As CADViewportWithOverlay) As devDept.Eyeshot.Entities.Entity _
            Implements ILocalCADEntity.devDeptEntity
        Dim center As devDept.Geometry.Point3D 'center of the bounding box of the points
        ' Once built, the cached block reference is returned and the viewport argument is not used
        ' again.
        If devDeptLinearPath IsNot Nothing Then
            Return _devDeptBlockRef
        End If
        createDevDeptBlock()
        Dim p3dPts As New List(Of devDept.Geometry.Point3D)
        For Each p As Point3 In Me.points
            p3dPts.Add(New devDept.Geometry.Point3D(p.toDoubles))
        Next
        devDeptLinearPath = New LinearPath(p3dPts)
        devDeptLinearPath.Color = color
        devDeptLinearPath.ColorMethod = colorMethodType.byLayer

        Dim bb = points.boundingBox
        ' Midpoint of the bounding box corners, e.g. (0,0,0) and (4,2,6) give (2,1,3).
        center = New devDept.Geometry.Point3D(bb.Item1.x + bb.Item2.x, bb.Item1.y + bb.Item2.y, bb.Item1.z + bb.Item2.z) / 2.0

        ' The path is stored centred on the origin inside the block. The block reference is
        ' inserted at the centre, which puts it back at its world position.
        devDeptLinearPath.Translate(-center.X, -center.Y, -center.Z)
        _devDeptBlock.Entities.Add(devDeptLinearPath) 'need to add entity to a block in order to create a solid
        viewport.Blocks.Add(_devDeptBlock)
        _devDeptBlockRef = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(center.X, center.Y, center.Z), _devDeptBlockNumber, 0.0)
        _devDeptBlockRef.Visible = _visible
        _devDeptBlockRef.Selectable = False 'WHEN BUG EXITS IN EYESHOT BUG (missing some of the faces for selection)
                                            ' if that bug is fixed, then we can allow these to be selectable
        Return _devDeptBlockRef
    End Function

    Friend Sub disposeDevDeptEntity(ByVal viewport As CADViewportWithOverlay) Implements ILocalCADEntity.disposeDevDeptEntity
        ' The block is removed from the viewport and the path, block and reference are cleared. The
        ' next devDeptEntity call builds a new block under a new number and adds it to the viewport.
        If _devDeptBlock IsNot Nothing Then
            viewport.Blocks.Remove(_devDeptBlock)
        End If
        _devDeptBlock = Nothing
        _devDeptBlockRef = Nothing
        devDeptLinearPath = Nothing
    End Sub

    Public Overloads Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim writer = New BinaryWriter(outputStream)
        ' Colour is written after the base data as four single bytes in A, R, G, B order. A reader
        ' must use the same order.
        writer.Write(_color.A)
        writer.Write(_color.R)
        writer.Write(_color.G)
        writer.Write(_color.B)
        writer.Flush()
    End Sub

End Class
End Namespace
