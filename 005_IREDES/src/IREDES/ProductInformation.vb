Namespace IREDES
''' <summary>
''' File containing the product information.
''' </summary>
Public Module ProductInformation
    ''' <summary>
    ''' Product version.
    ''' </summary>
    Public Const VERSION As String = "2023.2.7.0"
    ''' <summary>
    ''' Product release date in format yyyy-mm-dd.
    ''' </summary>
    Public Const ReleaseDate As String = "2023-03-08"
    ''' <summary>
    ''' Const values are copied into calling assemblies at compile time, so callers must rebuild
    ''' after changes.
    ''' </summary>
    Public Const IntegerVersion As Integer = 84
    ''' <summary>
    ''' Name of Relase
    ''' </summary>
    Public Const ReleaseName As String = "2023.2"
End Module
End Namespace
