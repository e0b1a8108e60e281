Namespace Common.ObjectStyles

    ''' <summary>
    ''' The look of a 2-D view: its background runs from TopColor at the top to BottomColor at the
    ''' bottom, and its texts are outlined in TextOutlineColor (Empty: the theme's colours).
    ''' </summary>
    Public Class ViewportStyle

        Public Property TopColor As Color
        Public Property BottomColor As Color
        Public Property TextOutlineColor As Color

    End Class

End Namespace
