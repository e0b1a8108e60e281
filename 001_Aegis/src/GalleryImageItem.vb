' Holds a gallery entry: a set of report items together with an id, a description and two rendered
' images. Built from items, it finds the box the rectangular items cover and renders a 48 x 48
' thumbnail and a 256 x 256 preview inside it. Built from a stream, it reads the stored images
' back instead of rendering them. ReadFromStream and WriteToStream must keep the same field order:
' base content, format version, id, description, thumbnail, preview.
Imports calmeZo.Aegis.Base
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.BlastObjects

Public Class GalleryImageItem
    Inherits ReportItemCollection
    Implements IGalleryObject

    Private minX As Single
    Private maxX As Single
    Private minY As Single
    Private maxY As Single

    Private mDescription As String
    Private mPreview As Image
    Private Const FileVersion As Int32 = 1
    Private mThumbNail As Image
    Private mId As String
    Private Const OversamplingFactor As Int32 = 2

    ''' <summary>An entry read back from a gallery file.</summary>
    Public Sub New(ByVal inputStream As Stream)
        MyBase.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' An entry made of report items: its thumbnail (48 x 48) and preview (256 x 256) are drawn
    ''' from the items at once, within the bounds the rectangular items cover.
    ''' </summary>
    Public Sub New(ByVal items As IEnumerable(Of IReportItem), ByVal id As String, ByVal description As String)
        MyBase.New(items)
        mId = id
        mDescription = description
        ' Starting at the opposite extremes lets the first corner set both the minimum and the
        ' maximum.
        minX = Single.MaxValue : minY = Single.MaxValue
        maxX = Single.MinValue : maxY = Single.MinValue
        For Each item As IRectangularReportItem In Me.OfType(Of IRectangularReportItem)()
            UpdateBoundary(item.Location)
            UpdateBoundary(item.Location + item.Size)
        Next
        ' With no rectangular items, minX is still Single.MaxValue, so the box collapses to the
        ' origin.
        If minX > maxX Then
            minX = 0 : minY = 0 : maxX = 0 : maxY = 0
        End If
        mThumbNail = generateThumbnail(48, 48)
        mPreview = generateThumbnail(256, 256)
    End Sub

    Private Sub UpdateBoundary(ByVal p As PointF)
        minX = Math.Min(minX, p.X)
        maxX = Math.Max(maxX, p.X)
        minY = Math.Min(minY, p.Y)
        maxY = Math.Max(maxY, p.Y)
    End Sub

    Public Property Description() As String Implements IGalleryObject.Description
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public ReadOnly Property Preview() As Image Implements IGalleryObject.Preview
        Get
            Return mPreview
        End Get
    End Property

    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        Dim version As Int32
        MyBase.ReadFromStream(inputStream)
        ' The reader is not disposed, because disposing it would close the caller's stream.
        Dim reader As New BinaryReader(inputStream)
        version = reader.ReadInt32()
        ' The version is read after the base content, matching the order WriteToStream uses.
        VersionHelpers.CheckVersion(FileVersion, version, MyBase.GetType().Name)
        mId = reader.ReadString()
        mDescription = reader.ReadString()
        mThumbNail = reader.ReadImage()
        mPreview = reader.ReadImage()
    End Sub

    Public ReadOnly Property ThumbNail() As Image Implements IGalleryObject.ThumbNail
        Get
            Return mThumbNail
        End Get
    End Property

    Public Overrides Sub WriteToStream(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.WriteToStream(outputStream, saveAsReleaseVersion)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(FileVersion)
        writer.Write(mId)
        writer.Write(mDescription)
        writer.Write(mThumbNail)
        writer.Write(mPreview)
        ' Flushed rather than disposed, so the caller's stream stays open.
        writer.Flush()
    End Sub

    Public Property ID() As String Implements IGalleryObject.ID
        Get
            Return mId
        End Get
        Set(ByVal value As String)
            mId = value
        End Set
    End Property

    Public Function generateThumbnail(ByVal width As Integer, ByVal height As Integer) As Image Implements IGalleryObject.generateThumbnail
        Dim bmpTmp As Bitmap
        ' Drawing on a canvas twice the target size and shrinking it afterwards smooths the edges.
        bmpTmp = New Bitmap(2 * width, 2 * height)
        Dim gfx As Graphics
        gfx = Graphics.FromImage(bmpTmp)
        gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim scale As Single
        ' Uses one scale for both axes, so the aspect ratio is kept. For example, bounds 0..99 by
        ' 0..49 at width 48 give min(96/100, 96/50) = 0.96. The +1 keeps an empty box from
        ' dividing by zero.
        scale = Math.Min(2 * width / (maxX - minX + 1.0F), 2 * height / (maxY - minY + 1.0F))
        gfx.ScaleTransform(scale, scale)
        ' Graphics transforms prepend by default, so this shift runs before the scale and moves
        ' the box corner to the origin.
        gfx.TranslateTransform(-minX, -minY)
        ' Every item is drawn, not only the rectangular ones, so parts outside the box are
        ' clipped.
        Using e As IEnumerator(Of IReportItem) = GetEnumerator()
            Dim reportItem As IReportItem
            While e.MoveNext()
                reportItem = e.Current
                reportItem.Draw(gfx)
            End While
        End Using
        gfx.Dispose()
        Dim thumb As Bitmap
        thumb = New Bitmap(width, height)
        gfx = Graphics.FromImage(thumb)
        gfx.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        gfx.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        ' Shrinks the full double-size canvas into the final bitmap.
        gfx.DrawImage(bmpTmp, New Rectangle(0, 0, width, height), New Rectangle(0, 0, 2 * width, 2 * height), GraphicsUnit.Pixel)
        gfx.Dispose()
        bmpTmp.Dispose()
        Return thumb
    End Function
End Class
