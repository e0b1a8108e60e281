Partial Class DebugForm
    Inherits ChildFormSuperClass

    Friend WithEvents Button9 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button12 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button13 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button14 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button15 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button16 As DevComponents.DotNetBar.ButtonX

    Friend WithEvents Button18 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button19 As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX

    Private WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Private WithEvents CreateBoundariesButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX

    Friend WithEvents GroupPanel6 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BooleanGridVoxelizeButton As DevComponents.DotNetBar.ButtonX

    Private WithEvents btn_surveys As DevComponents.DotNetBar.ButtonX

    Friend WithEvents WireframeBlockModel As DevComponents.DotNetBar.ButtonX
End Class
