''' <summary>
''' Consts are copied into callers at build time, so dependents need rebuilding.
''' </summary>
Public Module ProductInformation
    Public Const VERSION As String = "2023.2.7.0" 'version string
    Public Const ReleaseDate As String = "2023-03-08"
    Public Const IntegerVersion As Integer = 84
    Public Const ReleaseName As String = "2023.2" 'release name with dot notation.
End Module
