Partial Class BreakControl
    Inherits Aegis.ControlledControl

    Protected Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents PWaveLabel As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents ODenLabel As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
