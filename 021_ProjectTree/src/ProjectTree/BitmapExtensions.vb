' Returns the given menu bitmap when editing is allowed, and otherwise a fixed key icon resource.
Namespace ProjectTree
Public Module BitmapExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function GetMenuImage(origImage As Bitmap, notReadOnlyMode As Boolean) As Bitmap
        If notReadOnlyMode Then Return origImage
        Return calmeZo.GlobalResources.Properties.Resources.key_vertical_16x16
    End Function

End Module
End Namespace
