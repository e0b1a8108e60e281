Partial Class UnitChargeCalculatorView
    Inherits Aegis.ControlledControl

    Public WithEvents LabelX28 As DevComponents.DotNetBar.LabelX
    Public WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents ODenLabel As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents PWaveLabel As DevComponents.DotNetBar.LabelX
End Class
