''' <summary>
''' Returns the key icon in place of the given menu image when notReadOnlyMode is False, and
''' otherwise returns the image itself.
''' </summary>
Public Module BitmapExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function GetMenuImage(origImage As Drawing.Bitmap, notReadOnlyMode As Boolean) As Drawing.Bitmap
        If Not notReadOnlyMode Then
            Return My.Resources.key_vertical_16x16
        End If
        Return origImage
    End Function


End Module
