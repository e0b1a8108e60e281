''' <summary>
''' An item that a file-based gallery keeps and shows: its name (ID), description, small thumbnail
''' and large preview (report templates, report images).
''' </summary>
Public Interface IGalleryObject
    Property ID As String
    Property Description As String
    ReadOnly Property ThumbNail As Image
    ReadOnly Property Preview As Image
    Function generateThumbnail(width As Integer, height As Integer) As Image
End Interface
