' Holds the product's version, release name and integer version as constants.
Imports UUBase.Common.Core.Types

Public Module ProductInformation
    Public Const VERSION As String = "2023.2.7.0"
    Public Const ReleaseDate As String = "2023-03-08"
    Public Const IntegerVersion As Integer = 84
    Public Const ReleaseName As String = "2023.2"

End Module
