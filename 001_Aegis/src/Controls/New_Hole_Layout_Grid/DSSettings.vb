''' <summary>
''' Whether the hole table is in editing-and-blasting mode, in which it offers no context menu. Nothing in the
''' program turns the mode on.
''' </summary>
Public Module DSSettings
    Public Property EditingAndBlasting As Boolean
End Module
