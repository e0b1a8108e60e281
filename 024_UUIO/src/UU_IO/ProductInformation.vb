' Publishes fixed product release identifiers as compile-time constants for use across the UU_IO
' namespace.
Option Strict On
Option Explicit On

Namespace UU_IO
Public Module ProductInformation
    Public Const VERSION As String = "2023.2.7.0"
    Public Const ReleaseDate As String = "2023-03-08"
    Public Const IntegerVersion As Integer = 84
    Public Const ReleaseName As String = "2023.2"
End Module
End Namespace
