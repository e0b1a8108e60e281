''' <summary>
''' Lets a drawn string item scale its font by a given factor.
''' </summary>
Public Interface IDrawsStringItem

    Sub ScaleFont(ByVal factor As Single)

End Interface
