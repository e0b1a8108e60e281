' Plain exception subtype whose three constructors forward an optional message and inner exception
' unchanged to Exception, adding no state of its own.
Namespace UU_IO.DXF.Exceptions
Public Class DXFEndOfFileException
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
