''' <summary>
''' Holds the text before and after an edit for OnTextChanging handlers.
''' </summary>
Public Class TextChangingEventArgs
    Inherits EventArgs
    Public Property PreviousText As String
    Public Property NewText As String

End Class
