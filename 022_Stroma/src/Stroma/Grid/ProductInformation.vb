Option Explicit On
Option Strict On

Namespace Stroma.Grid
''' <summary>
''' Contains information about the current STROMA Grid release.
''' </summary>
Public Module ProductInformation
   Public Const VERSION As String = "2023.2.7.0"

   Public Const ReleaseDate As String = "2023-03-08"

   ''' <summary>
   ''' This is a separate literal, so it must be changed by hand whenever VERSION changes.
   ''' </summary>
   Public Const IntegerVersion As Integer = 84


   Public Const ReleaseName As String = "2023.2"
End Module
End Namespace
