Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace Extensions
Public Module ImageExtensions

    <DllImport("msvcrt.dll", EntryPoint:="memcmp")>
    Private Function memcmp(b1 As IntPtr, b2 As IntPtr, count As Long) As Integer
    End Function

    ''' <summary>
    ''' Compares two images pixel by pixel.
    ''' </summary>
    ''' <param name="i1">First image</param>
    ''' <param name="i2">Second image</param>
    ''' <returns>True if both images have the same size and the same pixels</returns>
    <Extension()>
    Public Function AreSameImage(i1 As Image, i2 As Image) As Boolean
        If i1 Is Nothing OrElse i2 Is Nothing Then Return False
        If IsUnSupportedFormat(i1) OrElse IsUnSupportedFormat(i2) Then Return False

        ' Copying into new Bitmaps lets both images be read as 32bpp ARGB, so images stored in
        ' different pixel formats still compare by their color values.
        Using b1 As New Bitmap(i1), b2 As New Bitmap(i2)
        If (b1 Is Nothing) <> (b2 Is Nothing) Then Return False
        If b1.Size <> b2.Size Then Return False

        ' Both locks request Format32bppArgb, so once the sizes match the two strides match and
        ' one byte count covers both buffers.
        Dim bd1 As BitmapData = b1.LockBits(New Rectangle(New Point(0, 0), b1.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim bd2 As BitmapData = b2.LockBits(New Rectangle(New Point(0, 0), b2.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)

        Try
            Dim bd1scan0 As IntPtr = bd1.Scan0
            Dim bd2scan0 As IntPtr = bd2.Scan0
            ' For example, a 100 x 50 image at 4 bytes per pixel gives a stride of 400, so 20,000
            ' bytes are compared.
            Dim len As Integer = bd1.Stride * b1.Height
            Return memcmp(bd1scan0, bd2scan0, len) = 0
        Finally
            ' The bits are unlocked even when the comparison throws.
            b1.UnlockBits(bd1)
            b2.UnlockBits(bd2)
        End Try
        End Using
    End Function

    ''' <summary>
    ''' Checks if an image is a metafile whose format can not be compared.
    ''' </summary>
    ''' <param name="image">The image to check</param>
    ''' <returns>True if the image is an invalid or WMF metafile</returns>
    <Extension()>
    Public Function IsUnSupportedFormat(image As Image) As Boolean
        If image Is Nothing Then Return False
        ' Invalid, WMF and placeable WMF headers mark the image unsupported; other metafile types
        ' fall through to False.
        If TypeOf image Is Metafile Then
            Dim header As MetafileHeader = DirectCast(image, Metafile).GetMetafileHeader()
            If header Is Nothing OrElse header.Type = MetafileType.Invalid OrElse header.Type = MetafileType.Wmf Then
                Return True
            End If
            If header.Type = MetafileType.WmfPlaceable Then
                Return True
            End If
        End If
        Return False
    End Function

End Module
End Namespace
