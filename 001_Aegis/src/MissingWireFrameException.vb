''' <summary>
''' Exception type that only passes its message to the base Exception constructor.
''' </summary>
Public Class MissingWireframeException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub


End Class
