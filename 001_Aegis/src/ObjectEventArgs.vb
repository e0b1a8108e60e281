''' <summary>
''' Event arguments carrying one untyped value that handlers must cast.
''' </summary>
Public Class ObjectEventArgs
    Inherits EventArgs

    Public Property Value As Object
End Class
