' A button item type that adds no members of its own.
Imports DevComponents.DotNetBar

Public Class NoColorItem
    Inherits ButtonItem
End Class
