' Shared helpers for ring sets and slot patterns: checks that a reference path crosses ring
' planes, and loading of saved slot patterns with rendered previews. In every check overload a NaN
' intersection parameter means no crossing, and the ring-set forms need every ring to cross.
' Previews are drawn at twice the requested size and then scaled down, and loading attaches a
' small plain preview and a large gridded preview to each pattern.
Imports UU_CAD.Models2D
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Public Class ProjectHelperFunctions

    ''' <summary>
    ''' Private constructor: the class has only shared members and is not instantiated.
    ''' </summary>
    Private Sub New()

    End Sub


    ''' <summary>
    ''' Tests if the reference line intersects any ring planes in the ring set. A ring plane is of course infinite and thus if the 
    ''' reference line is parallel to one of the rings, but not contained in the ring, it is still considered not to intersect a ring.
    ''' </summary>
    Public Shared Function IntersectsReferenceLine(reference_line As PiecewiseLinearPath3, ringset As RingSet) As Boolean
        If reference_line Is Nothing OrElse ringset Is Nothing Then Return False
        ' An empty ring set passes because no entity can fail; any entity without a ring fails the
        ' whole set.
        For Each re In ringset.RingEntities
            If re.Ring Is Nothing Then Return False
            If Double.IsNaN(reference_line.intersectionParameter(re.Ring.plane)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Uses the ring set's own reference line; a missing ring set or line gives False.
    ''' </summary>
    Public Shared Function IntersectsReferenceLine(ringset As RingSet) As Boolean
        If ringset Is Nothing OrElse ringset.ReferenceLine Is Nothing Then Return False
        Return IntersectsReferenceLine(ringset.ReferenceLine, ringset)
    End Function


    Public Shared Function IntersectsReferenceLine(reference_line As PiecewiseLinearPath3, re As RingEntity) As Boolean
        If reference_line Is Nothing OrElse re Is Nothing OrElse re.Ring Is Nothing Then Return False
        Return Not Double.IsNaN(reference_line.intersectionParameter(re.Ring.plane))
    End Function

    Public Shared Function LoadAllSlotPatternsWithPreviews() As ObservableCollectionWithElementPropertyChanged(Of SlotPattern)
        Dim all_patterns As New ObservableCollectionWithElementPropertyChanged(Of SlotPattern)


        Try
            ' Any load failure returns Nothing rather than an empty collection, so callers must
            ' check for Nothing.
            all_patterns = New ObservableCollectionWithElementPropertyChanged(Of SlotPattern)(UUBase.Common.Core.SlotSaveObjectFactory.LoadFilesFromFolder(ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension))
        Catch ex As Exception
            Return Nothing
        End Try
        For Each t In all_patterns
            ' Each pattern gets a 48-pixel thumbnail without grid and a 256-pixel large preview
            ' with grid.
            t.Thumbnail = GenerateSlotPreview(t, 48, False)
            t.LargePreview = GenerateSlotPreview(t, 256, True)
        Next
        Return all_patterns

    End Function
    ''' <summary>
    ''' Supersampling factor: previews are rendered at this multiple of the target size, then scaled
    ''' down.
    ''' </summary>
    Private Const ThumbnailModifer As Integer = 2
    Public Shared Function GenerateSlotPreview(slot As SlotPattern, size As Integer, grid As Boolean) As System.Drawing.Image
        Dim renderer As SlotPatternRenderer2D = New SlotPatternRenderer2D(slot)
        renderer.TopMargin = 2
        renderer.BottomMargin = 2
        renderer.LeftMargin = 2
        renderer.RightMargin = 2
        renderer.ShowGrid = grid
        renderer.ShowSlotBoundry = True
        ' For size 48 the renderer draws into a 96 by 96 area inside 2-pixel margins, which is
        ' later scaled to 48 by 48.
        renderer.Bounds = New Rectangle(0, 0, ThumbnailModifer * size, ThumbnailModifer * size)

        Dim output = New Bitmap(ThumbnailModifer * size, ThumbnailModifer * size)
        Dim G = Drawing.Graphics.FromImage(output)
        G.SmoothingMode =
            System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        renderer.Draw(G, True)
        G.Dispose()

        ' High-quality smoothing and pixel offset make the downscale average the larger image; the
        ' intermediate bitmap is disposed here and the caller owns the returned one.
        Dim actual = New Bitmap(size, size)
        G = Drawing.Graphics.FromImage(actual)
        G.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        G.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
        G.DrawImage(output, New Rectangle(0, 0, size, size), New Rectangle(0, 0, ThumbnailModifer * size, ThumbnailModifer * size), GraphicsUnit.Pixel)
        G.Dispose()
        output.Dispose()
        Return actual
    End Function
End Class
