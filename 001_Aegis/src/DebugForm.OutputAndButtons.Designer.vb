Partial Class DebugForm
    Inherits ChildFormSuperClass

    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OutputTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents surfaceCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents backFaceCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ringsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button8 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button10 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button11 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ImportDXFButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ReferenceLinePropertiesButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CADScreenshotButton As DevComponents.DotNetBar.ButtonX
End Class
