Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The project's block model as drawn in the viewport: the model's extent as a box, and in a
''' section the blocks the plane cuts, outlined in the colour of the legend entry their value of
''' the chosen field falls in. Blocks whose value no legend entry holds are not drawn.
''' </summary>
Public Class BlockModelEntity
    Inherits AbstractCADEntity

    Private Const StreamVersion As Integer = 1

    Private ReadOnly _blockModel As BlockModel
    Private ReadOnly _legend As Legend
    Private _field As Integer

    Public Sub New(blockModel As BlockModel)
        Me.New(blockModel, Nothing, 0)
    End Sub

    Public Sub New(blockModel As BlockModel, legend As Legend, field As Integer)
        MyBase.New()
        _blockModel = blockModel
        _legend = legend
        _field = field
        If _blockModel IsNot Nothing Then _blockModel.BlockModelEntity = Me
    End Sub

    Public ReadOnly Property BlockModel As BlockModel
        Get
            Return _blockModel
        End Get
    End Property

    Public ReadOnly Property Legend As Legend
        Get
            Return _legend
        End Get
    End Property

    ''' <summary>The index of the block model's value the legend colours by.</summary>
    Public ReadOnly Property Field As Integer
        Get
            Return _field
        End Get
    End Property

    Protected Overrides Sub drawEntity()
        If _blockModel Is Nothing OrElse _blockModel.Origin Is Nothing OrElse _blockModel.DefaultSize Is Nothing Then Return
        Dim o = _blockModel.Origin
        Dim u As New Vector3(_blockModel.DefaultSize.X * _blockModel.NX, 0, 0)
        Dim v As New Vector3(0, _blockModel.DefaultSize.Y * _blockModel.NY, 0)
        Dim w As New Vector3(0, 0, _blockModel.DefaultSize.Z * _blockModel.NZ)
        Dim bottom = {o, o + u, o + u + v, o + v}
        For i As Integer = 0 To 3
            Dim a = bottom(i), b = bottom((i + 1) Mod 4)
            DrawLineSegment(a, b, 1.0F, Color.Black)
            DrawLineSegment(a + w, b + w, 1.0F, Color.Black)
            DrawLineSegment(a, a + w, 1.0F, Color.Black)
        Next
    End Sub

    Protected Overrides Sub drawSliced(plane As Plane3)
        If _blockModel Is Nothing OrElse _legend Is Nothing OrElse plane Is Nothing Then
            drawEntity()
            Return
        End If
        Dim section As New CoordinatePlane3(plane)
        For Each group In _blockModel.Slice(section, _legend, _field)
            Dim entry = group.Item1
            For Each cut In group.Item2
                Dim points = cut.Points.Select(Function(p) section.getPointAt(p.X, p.Y)).ToList()
                For i As Integer = 0 To points.Count - 1
                    DrawLineSegment(points(i), points((i + 1) Mod points.Count), entry.LineWidth, entry.LineColor)
                Next
            Next
        Next
    End Sub

    ''' <summary>Reads what <see cref="Write"/> wrote: the field and whether the entity is shown.</summary>
    Public Sub Read(inputStream As Stream)
        Dim reader As New BinaryReader(inputStream)
        reader.ReadInt32()
        _field = reader.ReadInt32()
        Visible = reader.ReadBoolean()
    End Sub

    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(StreamVersion)
        writer.Write(_field)
        writer.Write(Visible)
        writer.Flush()
    End Sub

End Class
