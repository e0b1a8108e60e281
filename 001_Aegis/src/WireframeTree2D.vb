Imports DevComponents.AdvTree

''' <summary>
''' The wireframes tree of the 2D line builder (BuildLines' wireframes panel). Its look and
''' behaviour are those of the tree control the designer sets up; nothing more is asked of it.
''' </summary>
Public Class WireframeTree2D
    Inherits AdvTree

End Class
