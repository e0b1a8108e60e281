' Exception that DXFTokenReader throws when a group-code line lacks its value line or is not a
' whole number.
Namespace UU_IO.DXF.Exceptions
Public Class DXFParsingException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
End Namespace
