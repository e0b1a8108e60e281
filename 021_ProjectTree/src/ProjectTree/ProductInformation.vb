' Holds compile-time release constants: version and release name strings, a release date, and an
' integer version.
Namespace ProjectTree
Public Module ProductInformation
    Public Const VERSION As String = "2023.2.7.0"
    Public Const ReleaseDate As String = "2023-03-08"
    Public Const IntegerVersion As Integer = 84
    Public Const ReleaseName As String = "2023.2"
End Module
End Namespace
